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

    <Test>
    Public Sub HoverWritesTheDepthUnderTheMouse()
        ' A manual start position puts the form at a known screen spot, so the cursor placed below
        ' lands on the chart.
        Using form As New Samples.FormEnc() With {.StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(40, 0)}
            form.Show()
            CType(Setup.Field(form, "GotoUKHOSample"), Button).PerformClick()
            Dim draw As ENCX.S57Draw = Setup.Field(form, "draw")
            Dim chart As EncXControls.S57Control = Setup.Field(form, "S57Control1")
            ' Just inside the 5 m depth area's south-east corner; the 10 m area lies around it.
            Dim gp As New ENCX.GeoPoint()
            gp.Lat = 53.705
            gp.Lon = -0.185
            ' GeoPix.Point turns the latitude and longitude into chart pixels, and PointToScreen
            ' turns those into the screen coordinates that Cursor.Position takes.
            Dim pp = draw.GeoPix.Point(gp)
            Cursor.Position = chart.PointToScreen(New Drawing.Point(pp.X, pp.Y))
            Dim output As New IO.StringWriter()
            Dim old = Console.Out
            ' Console output is captured so the handler's text can be checked; Finally restores
            ' the console even if the handler throws.
            Console.SetOut(output)
            Try
                Setup.Call(form, "ChartMouseHover", chart, EventArgs.Empty)
            Finally
                Console.SetOut(old)
            End Try
            ' Exactly "5" and a line feed are expected: the depth of the 5 m area, not of the 10 m
            ' area around it.
            Assert.That(output.ToString(), [Is].EqualTo("5" & vbLf))
        End Using
    End Sub
End Class
