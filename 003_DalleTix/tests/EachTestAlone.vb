Imports System.Windows.Forms

'Keeps each test to itself: a form an earlier test left open (Mono keeps owned forms, such as frmFind,
'after their owner closes) is disposed before the next test starts, and the finalizers run after each
'test while no form is at work (under Mono, libgdiplus frees fonts on the finalizer thread unsafely
'beside the main thread: a native double free in fontconfig)
<Assembly: EachTestAlone>

<AttributeUsage(AttributeTargets.Assembly)>
Public Class EachTestAloneAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class
