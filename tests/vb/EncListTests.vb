Imports System.Data

''' <summary>006: the grid lists every cell of the demo SENC with its information.</summary>
Public Class EncListTests
    <Test>
    Public Sub GridListsTheCellsOfTheSenc()
        Using form As New EncList1.Form1()
            form.Show()
            ' Setup.Field reads the form's non-public dt by reflection once Show has run, so the
            ' assertions check the grid's source table rather than the grid control.
            Dim dt As DataTable = Setup.Field(form, "dt")
            Assert.That(dt.Rows.Count, [Is].EqualTo(3))
            ' Rows.Find works only if dt has a primary key, matched here by cell name; every value
            ' is compared with a string, so the columns must hold text.
            Dim row As DataRow = dt.Rows.Find("GB5HUMB1")
            Assert.That(row("Product"), [Is].EqualTo("PD_ENC"))
            Assert.That(row("IntendedUsage"), [Is].EqualTo("5"))
            Assert.That(row("CompilationScale"), [Is].EqualTo("22000"))
            Assert.That(row("Country"), [Is].EqualTo("GB"))
            Assert.That(row("BoundingBox"), [Is].EqualTo("N=53.8, S=53.55, E=0.15, W=-0.45"))
            Assert.That(row("Edition"), [Is].EqualTo("2"))
            Assert.That(row("PermitIsSubscription"), [Is].EqualTo("False"))
        End Using
    End Sub
End Class
