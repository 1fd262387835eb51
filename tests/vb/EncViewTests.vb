''' <summary>019: the ENC view opens at the NOAA sample position and shows the dongle state.</summary>
Public Class EncViewTests
    <Test>
    Public Sub ViewOpensAtTheSamplePositionWithTheDongleState()
        Using form As New Samples.FormEnc()
            form.Show()
            Dim draw As ENCX.S57Draw = Setup.Field(form, "draw")
            Assert.That(draw.DisplayScale, [Is].EqualTo(50000))
            Assert.That(draw.PositionOfCentre.Lat, [Is].EqualTo(61.112).Within(0.000001))
            Assert.That(draw.PositionOfCentre.Lon, [Is].EqualTo(-146.376).Within(0.000001))
            Assert.That(draw.GetSize().Width, [Is].EqualTo(CType(Setup.Field(form, "S57Control1"), EncXControls.S57Control).ClientWidth))
            Assert.That(CType(Setup.Field(form, "Label2"), Label).Text, [Is].EqualTo("Dongle " & vbCrLf & "State DS_NotFound"))
        End Using
    End Sub
End Class
