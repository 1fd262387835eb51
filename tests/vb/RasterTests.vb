Imports System.Data

''' <summary>007 and 018: the raster charts of the demo RENC.</summary>
Public Class RasterTests
    <Test>
    Public Sub RasListShowsEveryChartWithItsInformation()
        Using form As New RasList1.Form1()
            ' Not shown: Mono's DataGrid fails on gaining focus while it is still empty.
            Setup.Call(form, "Form1_Load", form, EventArgs.Empty)
            ' 007 takes its RENC folder from SencPath, which in the tests names the S-57 one: the
            ' RENC opened again on the demo folder reaches the grid through the form's observer.
            CType(Setup.Field(form, "renc"), ENCX.RasManager).OpenRasFolder(Setup.Field(form, "libr"), "stubs/data/renc_demo")
            Dim dt As DataTable = Setup.Field(form, "dt")
            Assert.That(dt.Rows.Count, [Is].EqualTo(2))
            Dim row As DataRow = dt.Rows.Find("2")
            Assert.That(row("Description"), [Is].EqualTo("Humber Estuary"))
            Assert.That(row("IntNum"), [Is].EqualTo("INT 1560"))
            Assert.That(row("LatestUpdateNM"), [Is].EqualTo("2021 1234"))
            Assert.That(row("MissingUpdateCD"), [Is].EqualTo("Raster update CD 12"))
            Assert.That(row("NMs"), [Is].EqualTo("2"))
            Assert.That(row("Panels"), [Is].EqualTo("1"))
            Assert.That(row("RequiresLicence"), [Is].EqualTo("True"))
        End Using
    End Sub

    ''' <summary>A thumb dragged as Mono reports it: the bar holds the new Value before Scroll is raised.</summary>
    Private Shared Sub DragThumb(bar As ScrollBar, value As Integer)
        bar.Value = value
        Setup.Call(bar, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbTrack, value))
    End Sub

    <Test>
    Public Sub ChartChosenByNumberShowsAtItsSizeFollowsTheThumbsAndMagnifies()
        Using form As New Samples.FormRas()
            form.Show()
            Dim control As EncXControls.RasControl = Setup.Field(form, "RasControl1")
            Dim draw As ENCX.RasDraw = Setup.Field(form, "draw")
            CType(Setup.Field(form, "TextBox1"), TextBox).Text = "2"
            Dim go As Button = Setup.Field(form, "Button2")
            go.PerformClick()
            Assert.That(draw.ChartSize.Width, [Is].EqualTo(4800))
            Assert.That(control.hScrollBar.Maximum, [Is].EqualTo(4800))
            DragThumb(control.hScrollBar, 1000)
            DragThumb(control.vScrollBar, 2000)
            Assert.That(draw.GetRect().Left, [Is].EqualTo(1000))
            Assert.That(draw.GetRect().Top, [Is].EqualTo(2000))
            go.PerformClick()
            Assert.That(draw.GetRect().Left, [Is].EqualTo(control.hScrollBar.Value).And.EqualTo(1000), "Go again keeps the view's place")
            Assert.That(draw.GetRect().Top, [Is].EqualTo(control.vScrollBar.Value).And.EqualTo(2000))
            CType(Setup.Field(form, "magnifyCtrl"), NumericUpDown).Value = 200
            Assert.That(control.Magnify, [Is].EqualTo(200))
            Assert.That(draw.ChartSize.Height, [Is].EqualTo(7200))
            Assert.That(CType(Setup.Field(form, "Label2"), Label).Text, [Is].EqualTo("Dongle " & vbNewLine & "State DS_NotFound"))
        End Using
    End Sub
End Class
