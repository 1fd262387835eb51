''' <summary>Registers the chart library's stand-in once, as the launcher does for a program.</summary>
<SetUpFixture>
Public Class Setup
    <OneTimeSetUp>
    Public Sub RegisterStandIn()
        EncXCOM.Activation.Register()
    End Sub

    ''' <summary>A field of a program's form, or a WithEvents member, which is a property.</summary>
    Public Shared Function Field(target As Object, name As String) As Object
        Const All As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim f = target.GetType().GetField(name, All)
        Return If(f IsNot Nothing, f.GetValue(target), target.GetType().GetProperty(name, All).GetValue(target))
    End Function

    ''' <summary>Calls a non-public method of a program's form or control, as its event would.</summary>
    Public Shared Function [Call](target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Class
