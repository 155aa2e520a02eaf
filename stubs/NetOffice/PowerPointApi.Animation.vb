' Stand-in for PowerPoint's animation effects behind NetOffice 1.7.3 PowerPointApi.Sequence/Effect/AnimationBehaviors:
' a slide's main sequence holds its effects in memory, in the order they play (not kept in the .pptx). An effect
' added for a shape gets the behaviours of its preset as PowerPoint makes them: a set of the shape's visibility,
' then for Fly the x and y properties and for Blinds and Fade their filter (Custom starts with none).

Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class Sequence
        ''' <summary>A new effect of the preset for the shape, at index (after the last when the index is past the end or below 1).</summary>
        Public Function AddEffect(shape As Shape, effectId As MsoAnimEffect, level As Object, trigger As Object, index As Object) As Effect
            Dim e = NewChild(Of Effect)()
            e.Shape = shape
            e.EffectType = effectId
            e.EffectInformation.BuildByLevelEffect = CType(If(level, MsoAnimateByLevel.msoAnimateLevelNone), MsoAnimateByLevel)
            e.Timing.TriggerType = CType(If(trigger, MsoAnimTriggerType.msoAnimTriggerOnPageClick), MsoAnimTriggerType)
            If effectId <> MsoAnimEffect.msoAnimEffectCustom Then
                With e.Behaviors.Add(MsoAnimType.msoAnimTypeSet).SetEffect
                    .Property = MsoAnimProperty.msoAnimVisibility
                    .To = 1
                End With
            End If
            Select Case effectId
                Case MsoAnimEffect.msoAnimEffectFly
                    e.Behaviors.Add(MsoAnimType.msoAnimTypeProperty).PropertyEffect.Property = MsoAnimProperty.msoAnimX
                    e.Behaviors.Add(MsoAnimType.msoAnimTypeProperty).PropertyEffect.Property = MsoAnimProperty.msoAnimY
                Case MsoAnimEffect.msoAnimEffectBlinds
                    e.Behaviors.Add(MsoAnimType.msoAnimTypeFilter).FilterEffect.Type = MsoAnimFilterEffectType.msoAnimFilterEffectTypeBlinds
                Case MsoAnimEffect.msoAnimEffectFade
                    e.Behaviors.Add(MsoAnimType.msoAnimTypeFilter).FilterEffect.Type = MsoAnimFilterEffectType.msoAnimFilterEffectTypeFade
            End Select
            Dim i = If(index Is Nothing, 0, CInt(index))
            If i < 1 OrElse i > InnerList.Count Then InnerList.Add(e) Else InnerList.Insert(i - 1, e)
            Return e
        End Function
    End Class

    Partial Public Class Effect
        ''' <summary>Its position in its sequence (1-based).</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return FindParent(Of Sequence)().InnerList.IndexOf(Me) + 1
            End Get
        End Property

        Public Sub Delete()
            FindParent(Of Sequence)().InnerList.Remove(Me)
        End Sub
    End Class

    Partial Public Class AnimationBehaviors
        Friend Function Add(type As MsoAnimType) As AnimationBehavior
            Dim b = NewChild(Of AnimationBehavior)()
            b.Type = type
            InnerList.Add(b)
            Return b
        End Function
    End Class

End Namespace
