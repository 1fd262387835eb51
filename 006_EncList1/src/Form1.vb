''' <summary>
''' Lists the ENC cells of an S-57 SENC in a read-only grid, one row of text per cell. On load it
''' constructs the library, builds a nineteen-column string table keyed on cell name, and binds the
''' table to the grid. It then opens the SENC chosen by SencPath with that library, registers the
''' catalogue observer on it, and fills the table. The library must be constructed before it is
''' passed to OpenSenc, and the SENC must be open before cells are queried. Whenever the observer
''' raises OnChanged, the table is emptied and refilled from the current catalogue.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form
    Private libr As New ENCX.Library
    Private senc As New ENCX.S57Manager
    ''' <summary>
    ''' Declared WithEvents so that obs_OnChanged handles its OnChanged event once Register has
    ''' attached it to senc.
    ''' </summary>
    Private WithEvents obs As New ENCX.S57CatalogueObserver
    Private dt As New DataTable

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Font = New Font("Microsoft Sans Serif", 8.25F)
    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This call sits outside the Try, so an exception here does not reach the message box
        ' below.
        libr.Construct("", "")
        Label1.Text = "DFS File " + libr.ValidDFSFile.ToString + vbNewLine

        Try

            Dim dcID As New DataColumn("Number", GetType(String))
            Dim dcProduct As New DataColumn("Product", GetType(String))
            Dim dcUsage As New DataColumn("IntendedUsage", GetType(String))
            Dim dcScale As New DataColumn("CompilationScale", GetType(String))
            Dim dcAgency As New DataColumn("Agency", GetType(String))
            Dim dcCountry As New DataColumn("Country", GetType(String))
            Dim dcVD As New DataColumn("VerticalDatum", GetType(String))
            Dim dcSD As New DataColumn("SoundingDatum", GetType(String))
            Dim dcBBox As New DataColumn("BoundingBox", GetType(String))
            Dim dcIssued As New DataColumn("IssueDate", GetType(String))
            Dim dcChanged As New DataColumn("LastChangedOn", GetType(String))
            Dim dcEdition As New DataColumn("Edition", GetType(String))
            Dim dcLatest As New DataColumn("LatestUpdate", GetType(String))
            Dim dcExpiry As New DataColumn("PermitExpiry", GetType(String))
            Dim dcSubscribed As New DataColumn("PermitIsSubscription", GetType(String))
            Dim dcLDA As New DataColumn("LeastDetailedDisplaySCaleToShow_All", GetType(String))
            Dim dcLDG As New DataColumn("LeastDetailedDisplaySCaleToShow_GroupOne", GetType(String))
            Dim dcLDC As New DataColumn("LeastDetailedDisplaySCaleToShow_Coverage", GetType(String))
            Dim dcLongFilename As New DataColumn("LongFileName", GetType(String))

            dt.Columns.AddRange(New DataColumn() {dcID, dcProduct, dcUsage, dcScale, dcAgency, dcCountry, dcVD, dcSD, dcBBox, dcIssued, _
                dcChanged, dcEdition, dcLatest, dcExpiry, dcSubscribed, dcLDA, dcLDG, dcLDC, dcLongFilename})
            ' Keying on cell name means Rows.Add throws if the same cell name is added twice.
            dt.PrimaryKey = New DataColumn() {dcID}

            DataGrid1.AllowDrop = False
            DataGrid1.ReadOnly = True
            Dim SencLocation As String
            Using ScaledGraphics As Graphics = DataGrid1.CreateGraphics
                ' This scales the grid's preferred width from a 96 DPI baseline. For example, 75
                ' at 144 DPI gives 112.5, which CInt rounds to even as 112.
                DataGrid1.PreferredColumnWidth = CInt(DataGrid1.PreferredColumnWidth * ScaledGraphics.DpiX / 96.0F)
            End Using
            DataGrid1.DataSource = dt

            SencLocation = SencPath()
            ' The SENC is opened before the observer is registered and before RebuildList, which
            ' queries senc.Cells.
            senc.OpenSenc(libr, SencLocation)
            With Label1
                .Text &= "SENC Path " & SencLocation
                obs.Register(senc)
                RebuildList()
            End With

        Catch ex As Exception
            ' Any failure in setting up the table, opening the SENC or listing cells ends here,
            ' and rows added before the failure stay in the grid.
            MessageBox.Show("Error when opening SENC: " & ex.ToString)
        End Try

    End Sub
    Private Function SencPath() As String
        ' A non-blank SencPath app setting overrides the default location.
        Dim AppSenc As String = System.Configuration.ConfigurationManager.AppSettings("SencPath")
        If Not String.IsNullOrWhiteSpace(AppSenc) Then Return AppSenc

        Dim ENCXFolder As String
        ' On a 64-bit OS the SDK is looked up under the 32-bit Program Files folder.
        If Environment.Is64BitOperatingSystem Then
            ENCXFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Else
            ENCXFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If
        Return System.IO.Path.Combine(ENCXFolder, "ENCX SDK", "senc_demo")
    End Function

    Private Sub RebuildList()
        Dim usages As New ENCX.S57ProductAndUsages
        ' Requests intended usages 1 through 7 inclusive, all for the ENC product.
        Dim usage As Byte = 1
        ' The test comes after the body, so usages 1 to 7 are added and the loop stops once usage
        ' reaches 8.
        Do
            Dim pnu As New ENCX.S57ProductAndUsage
            pnu.Product = ENCX.S57Product.PD_ENC
            pnu.IntendedUsage = usage
            usages.Add(pnu)
            usage += 1
        Loop While usage <= 7

        ' This rectangle spans all latitudes and longitudes, so cells are filtered by product and
        ' usage alone.
        Dim gr As New ENCX.GeoRect
        gr.LatN = 90
        gr.LatS = -90
        gr.LonE = 180
        gr.LonW = -180

        For Each senccell As ENCX.S57CellIdentifier In senc.Cells(usages, gr)
            Dim cellinfo As ENCX.S57CellInfo = senc.CellInfo(senccell)
            ' The bound of 18 gives nineteen slots, one per column, in the order the columns were
            ' added.
            Dim obj(18) As Object
            obj(0) = cellinfo.CellIdentifier.CellName
            obj(1) = cellinfo.CellIdentifier.Product.ToString
            obj(2) = cellinfo.IntendedUsage.ToString
            obj(3) = cellinfo.CompilationScale.ToString
            obj(4) = cellinfo.Agency
            obj(5) = cellinfo.Country
            obj(6) = cellinfo.VerticalDatum
            obj(7) = cellinfo.SoundingDatum
            obj(8) = "N=" & cellinfo.Extent.LatN.ToString & ", S=" & cellinfo.Extent.LatS.ToString & _
                    ", E=" & cellinfo.Extent.LonE.ToString & ", W=" & cellinfo.Extent.LonW.ToString
            ' Issue and permit expiry dates use the current culture's short date, while
            ' LastChanged keeps its full ToString form.
            obj(9) = cellinfo.IssueDate.ToShortDateString
            obj(10) = cellinfo.LastChanged.ToString
            obj(11) = cellinfo.Edition.ToString
            obj(12) = cellinfo.LatestUpdate.ToString
            obj(13) = cellinfo.PermitExpiryDate.ToShortDateString
            obj(14) = cellinfo.PermitIsSubscription.ToString
            obj(15) = cellinfo.LeastDetailedDisplayScaleToShow_All.ToString
            obj(16) = cellinfo.LeastDetailedDisplayScaleToShow_GroupOne.ToString
            obj(17) = cellinfo.LeastDetailedDisplayScaleToShow_Coverage.ToString
            obj(18) = cellinfo.LongFileName
            dt.Rows.Add(obj)
        Next

    End Sub

    Private Sub obs_OnChanged() Handles obs.OnChanged
        ' The table is cleared first so that re-adding the same cell names does not break the
        ' primary key.
        dt.Rows.Clear()
        RebuildList()
    End Sub

End Class
