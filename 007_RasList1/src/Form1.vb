' Shows a read-only grid with one row per raster chart in a chart folder. On load it builds a
' 24-column string table keyed on chart number, binds it to the grid, registers the catalogue
' observer with the manager and then opens the folder chosen by GetRencPath. Rows appear only when
' the observer raises OnChanged: the table is cleared and AddRow turns each identifier in the
' manager's Charts into a row. The library, manager, observer and table are fields shared by all
' these steps. Registration comes before the folder is opened, so changes reported from then on
' reach obs_Changed.
Partial Public Class Form1

    Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Font = New Font("Microsoft Sans Serif", 8.25!)
    End Sub

    Dim libr As New ENCX.Library
    Dim renc As New ENCX.RasManager
    ''' <summary>
    ''' WithEvents is what lets obs_Changed handle OnChanged.
    ''' </summary>
    Private WithEvents obs As New ENCX.RasCatalogueObserver
    ''' <summary>
    ''' Every column holds strings, and Number is the primary key, so adding two rows with the same
    ''' number throws a constraint error.
    ''' </summary>
    Dim dt As New DataTable

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        libr.Construct("", "")
        ' The line break puts the folder path, which is appended after the folder opens, on a
        ' second line.
        Label1.Text = "DFS File " & libr.ValidDFSFile.ToString() & Chr(13) & Chr(10)

        Try

            'Add columns to datatable for datagrid
            Dim colArray(23) As DataColumn

            ' The column order must match the row indexes that AddRow fills.
            colArray(0) = New DataColumn("Number", GetType(String))
            colArray(1) = New DataColumn("Country", GetType(String))
            colArray(2) = New DataColumn("Description", GetType(String))
            colArray(3) = New DataColumn("EditionDate", GetType(String))
            colArray(4) = New DataColumn("InstallationCDDescription", GetType(String))
            colArray(5) = New DataColumn("InstallationCDIssueDate", GetType(String))
            colArray(6) = New DataColumn("IntNum", GetType(String))
            colArray(7) = New DataColumn("IsComplete", GetType(String))
            colArray(8) = New DataColumn("IsWithdrawn", GetType(String))
            colArray(9) = New DataColumn("LastChangedDate", GetType(String))
            colArray(10) = New DataColumn("LatestUpdateDate", GetType(String))
            colArray(11) = New DataColumn("LatestUpdateNM", GetType(String))
            colArray(12) = New DataColumn("MissingReinstallationCD", GetType(String))
            colArray(13) = New DataColumn("MissingReinstallationDate", GetType(String))
            colArray(14) = New DataColumn("MissingUpdateCD", GetType(String))
            colArray(15) = New DataColumn("MissingUpdateDate", GetType(String))
            colArray(16) = New DataColumn("NativeFormat", GetType(String))
            colArray(17) = New DataColumn("NativeFormatShort", GetType(String))
            colArray(18) = New DataColumn("NMs", GetType(String))
            colArray(19) = New DataColumn("Panels", GetType(String))
            colArray(20) = New DataColumn("Producer1", GetType(String))
            colArray(21) = New DataColumn("Producer2", GetType(String))
            colArray(22) = New DataColumn("RasterChartIssueDate", GetType(String))
            colArray(23) = New DataColumn("RequiresLicence", GetType(String))

            dt.Columns.AddRange(colArray)

            'Define Primary key column
            Dim pkArray(0) As DataColumn
            pkArray(0) = colArray(0)
            dt.PrimaryKey() = pkArray

            DataGrid1.AllowDrop = False
            DataGrid1.ReadOnly = True

            'Adjust grid width to scale based on the form
            Using ScaledGraphics As Drawing.Graphics = DataGrid1.CreateGraphics()
                ' Widths are scaled from a 96 DPI base; at 144 DPI a width of 75 becomes 112.5,
                ' which is stored as 112 after conversion to Integer.
                DataGrid1.PreferredColumnWidth = DataGrid1.PreferredColumnWidth * ScaledGraphics.DpiX / 96.0!
            End Using

            'set the datasource to the datatable.
            DataGrid1.DataSource = dt

            'Create
            Dim dir As String = GetRencPath()

            ' The observer is registered before the folder is opened.
            obs.Register(renc)
            renc.OpenRasFolder(libr, dir)
            Label1.Text += "RENC Path " & dir
        Catch ex As Exception
            ' Any failure in the setup above is shown here, and the form still opens with whatever
            ' steps had completed.
            MessageBox.Show("Error opening RENC: " + ex.ToString())
        End Try
    End Sub

    Private Function GetRencPath() As String
        Dim renc_dir As String
        renc_dir = System.Configuration.ConfigurationManager.AppSettings("SencPath")
        ' A missing, empty or whitespace setting falls back to the default folder.
        If (String.IsNullOrWhiteSpace(renc_dir)) Then
            Dim PF As String
            If (System.Environment.Is64BitOperatingSystem) Then
                ' On a 64-bit system the x86 program files folder is used.
                PF = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFilesX86)
            Else
                PF = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
            End If

            ' The result is, for example, PF\ENCX SDK\renc_demo.
            renc_dir = System.IO.Path.Combine(PF, "ENCX SDK", "renc_demo")
        End If
        Return renc_dir
    End Function
    Private Sub AddRow(ByVal ChartIdentifier As String)
        Dim cht As ENCX.IRasChartInfo
        ' The chart is looked up by the identifier taken from renc.Charts.
        cht = renc.ChartInfo(ChartIdentifier)
        Dim row(23) As Object
        row(0) = cht.Number
        row(1) = cht.CountryOfOrigin
        row(2) = cht.Description
        row(3) = cht.EditionDate.ToShortDateString()
        row(4) = cht.InstallationCD.Description
        row(5) = cht.InstallationCD.IssueDate.ToShortDateString()
        row(6) = cht.InternationalNumber
        row(7) = cht.IsComplete.ToString()
        row(8) = cht.IsWithdrawn.ToString()
        row(9) = cht.LastChanged.ToShortDateString()
        row(10) = cht.LatestCorrectionDate.ToShortDateString()
        ' A notice with year 2020 and number 15 is shown as "2020 15".
        row(11) = cht.LatestNoticeToMarinersNumber.Year.ToString + " " + cht.LatestNoticeToMarinersNumber.Number.ToString()
        row(12) = cht.MissingReInstallationCD.Description
        row(13) = cht.MissingReInstallationCD.IssueDate.ToShortDateString()
        row(14) = cht.MissingUpdateCD.Description
        row(15) = cht.MissingUpdateCD.IssueDate.ToShortDateString()
        row(16) = cht.NativeFormatLongDescription
        row(17) = cht.NativeFormatShortDescription
        ' Only the counts of notices and panels are shown, not their contents.
        row(18) = cht.NoticesToMariners.Count.ToString()
        row(19) = cht.PanelIdentifiers.Count.ToString()
        row(20) = cht.Producer1
        row(21) = cht.Producer2
        row(22) = cht.RasterChartIssueDate.ToShortDateString()
        row(23) = cht.RequiresLicence.ToString()
        dt.Rows.Add(row)
    End Sub

    Private Sub RebuildList()
        Dim c As String
        ' Each identifier in the manager's current chart list becomes one row.
        For Each c In renc.Charts
            AddRow(c)
        Next
    End Sub


    Private Sub obs_Changed() Handles obs.OnChanged
        ' The whole table is cleared first, so each notification replaces the list; re-adding a
        ' number that is still present would break the primary key.
        dt.Rows.Clear()
        RebuildList()
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'no need to do anything to renc
        dt.Rows.Clear()
    End Sub
End Class
