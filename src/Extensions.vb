Imports System.Windows.Forms
''' <summary>
''' Common FxCore extensions
'''</summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Module Extensions
    ''' <summary>
    ''' Allows the execution of the supplied delegate on the
    ''' UI thread (the "invoke thread") if it's required, using the
    ''' <see cref="Control.InvokeRequired" /> property. If cross-threaded
    ''' access is not being used, then the delegate is executed in the current
    ''' thread.</summary>
    ''' <remarks><para>This function should be used in all situations where
    ''' the developer is unsure which thread he/she is working in. It is safe
    ''' to work in any thread when using this function and it will handle the
    ''' details of marshalling (if required) for you.</para>
    ''' <para>Using this function allows you to avoid "If InvokeRequired..." checks.</para></remarks>
    ''' <param name="Control">Target control that should be used when
    ''' checking the InvokeRequired property.</param>
    ''' <param name="Method">Delegate that should be executed within the current thread or marshalled to the invoke thread.</param>
    ''' <param name="Parameters">Parameters to supply to the delegate.</param>
    ''' <returns>The return value from the delegate.</returns>
    <System.Diagnostics.DebuggerStepThrough()>
    <Runtime.CompilerServices.Extension>
    Public Function InvokeIfRequired(Control As Control, Method As [Delegate], ParamArray Parameters As Object()) As Object
        'Make sure we have a parameters array.
        If Parameters IsNot Nothing AndAlso Parameters.Length = 0 Then Parameters = Nothing
        'If required, marshal this call to the invoke thread.
        If Control.InvokeRequired Then Return Control.Invoke(Method, Parameters)
        'Otherwise, proceed in the current thread.
        Return Method.DynamicInvoke(Parameters)
    End Function

End Module
