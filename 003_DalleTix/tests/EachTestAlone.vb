Imports System.Windows.Forms

'Keeps each test to itself: a form an earlier test left open (Mono keeps owned forms, such as frmFind,
'after their owner closes) is disposed before the next test starts, and the finalizers of the earlier
'test's forms run then, while no form is at work (under Mono, libgdiplus frees fonts on the finalizer
'thread unsafely beside the main thread: a native double free in fontconfig)
<Assembly: EachTestAlone>

<AttributeUsage(AttributeTargets.Assembly)>
Public Class EachTestAloneAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute
    Private Shared ReadOnly LeftOpen As New List(Of Form)    'open at the end of the last test, before its Dispose

    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        For Each f As Form In LeftOpen
            Try
                f.Dispose()
            Catch ex As Exception       'its handlers may look for what its test has closed already
            End Try
        Next
        LeftOpen.Clear()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        LeftOpen.AddRange(Application.OpenForms.Cast(Of Form))
    End Sub
End Class
