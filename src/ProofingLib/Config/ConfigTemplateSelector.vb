' Chooses the WPF data template that shows each settings entry, based on the runtime type of the
' entry's value, so each setting gets an editor that suits its type. Option Compare Text makes the
' StringType tests below ignore case, so "font" also matches.
Option Compare Text

Imports System.Windows
Imports QuaveVan.ProofingLib.ViewModels

Namespace ProofingLib.Config
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ConfigTemplateSelector : Inherits System.Windows.Controls.DataTemplateSelector

    Public Property StringTemplate As DataTemplate

    Public Property IntegerTemplate As DataTemplate

    Public Property SingleTemplate As DataTemplate

    Public Property BooleanTemplate As DataTemplate

    Public Property SelectionTemplate As DataTemplate

    Public Property FontTemplate As DataTemplate
    Public Property ImageTemplate As DataTemplate
    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim configEntry = TryCast(item, ConfigItem)
        If configEntry IsNot Nothing Then
            Select Case Type.GetTypeCode(configEntry.ValueType)
                Case TypeCode.[Single]
                    Return SingleTemplate
                Case TypeCode.[Int32]
                    Return IntegerTemplate
                Case TypeCode.[String]
                    If configEntry.StringType = "Font" Then Return FontTemplate
                    If configEntry.StringType = "Image" Then Return ImageTemplate
                    ' A string entry with at least one option is shown as a pick list. If Options
                    ' is Nothing or empty, the entry falls back to free text.
                    Return If(configEntry.Options IsNot Nothing AndAlso configEntry.Options.Count > 0, SelectionTemplate, StringTemplate)
                Case TypeCode.[Boolean]
                    Return BooleanTemplate
            End Select
        End If
        ' Items that are not settings entries, or whose value type has no case above, get the base
        ' selector's result.
        Return MyBase.SelectTemplate(item, container)
    End Function
End Class
End Namespace
