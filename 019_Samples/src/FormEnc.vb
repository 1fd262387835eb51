' Runs a Windows Forms chart viewer built on the ENCX library: the form opens a chart store, wires
' it into a drawing object, and shows that drawing in S57Control1. Form load sets everything up in
' order: library, store, draw manager, display settings, start view, control, then observer
' registration. The three objects created as fields (libr, senc and draw) are shared by every
' handler. Handlers change draw's position, scale, projection or settings and then invalidate
' S57Control1 so the change is repainted.
Imports System.IO
Imports System.Configuration
Imports ENCX

Public Class FormEnc

    <STAThread()>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New FormEnc())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Font = New Font("Microsoft Sans Serif", 8.25F)

    End Sub

    ''' <summary>
    ''' These initialisers run in the constructor before InitializeComponent, so the objects exist
    ''' before any form event can fire.
    ''' </summary>
    Dim libr As Library = New LibraryClass()
    Dim senc As S57Manager = New S57ManagerClass()
    Dim draw As S57Draw = New S57DrawClass()

    ''' <summary>
    ''' WithEvents makes the Handles clauses below receive these observers' events, but events only
    ''' arrive after Register is called at the end of form load.
    ''' </summary>
    Dim WithEvents dongleNotify As DongleObserver = New DongleObserverClass()
    Dim WithEvents catNotify As S57CatalogueObserver = New S57CatalogueObserverClass()

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        libr.Construct("", "")

        Label1.Text = "DFS File valid " + libr.ValidDFSFile.ToString()
        Try
            ' A failed open is reported and swallowed, so the rest of the load still runs with
            ' senc unopened.
            senc.OpenSenc(libr, SencPath())
        Catch ex As Exception
            MessageBox.Show("Error when opening SENC: " + ex.ToString())
        End Try

        ' draw gets its manager before settings, position and scale are applied to it and before
        ' the control is initialised with it.
        draw.SetManager(senc)

        'Set up the display
        SetupDisplaySettings()

        GotoNOAA()

        S57Control1.Init(draw, libr.Dongle)

        UpdateDongleLabel()

        'Take notification of observable actions
        dongleNotify.Register(libr.Dongle)
        catNotify.Register(senc)

    End Sub

    Private Function SencPath() As String

        ' Check for a path in app.config, otherwise use a default (for convenience)
        Dim setting As String = ConfigurationManager.AppSettings("SencPath")

        ' A missing key gives Nothing and falls through to the default, just as an empty or blank
        ' value does.
        If Not String.IsNullOrWhiteSpace(setting) Then
            Return setting
        Else
            Dim root As String
            ' On a 64-bit OS this takes the x86 Program Files folder, giving for example "<Program
            ' Files (x86)>\ENCX SDK\senc_demo".
            If Environment.Is64BitOperatingSystem Then
                root = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
            Else
                root = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            End If
            Return Path.Combine(root, "ENCX SDK", "senc_demo")
        End If

    End Function

    Private Sub SetupDisplaySettings()

        Dim ds As S57DisplaySettings = draw.DisplaySettings
        ' Setting the checkbox just below raises its CheckedChanged handler if the state changes,
        ' and that handler assigns this same level again and invalidates the chart.
        ds.ImprovementsLevel = S57DisplayImprovements.S57DisplayImprovements_Max

        'This is a convenience property for setting all improvements
        'Here, we will illustrate how to set individual improvements
        CheckEncImprovements.Checked = True

        ds.set_TextGroup(S57TextGroup.S57TextGroupLightDescriptions, True)
        ds.set_TextGroup(S57TextGroup.S57TextGroupAdditionalSoundingDepths, True)
        ' Safety contour and safety depth are both given the same 10 metre value.
        ds.SafetyContourMetres = 10
        ds.SafetyDepthMetres = 10

        'Turn off some display categories the NOAA way
        ds.set_ViewingGroup(11000, False)
        ds.set_ViewingGroup(21030, False)
        'we can set them individually 
        ds.set_ViewingGroup(33010, True)
        'or as part of a range
        ds.set_ViewingGroup(33020, True)
        ds.set_ViewingGroup(33021, True)
        ds.set_ViewingGroup(33022, False)
        'Numbers taken from the UKHO IP

        ds.SetViewingGroupRange(31000, 31040, False)
        ds.TwoColourShadingForDepthZones = False

    End Sub

    Private Sub UpdateDongleLabel()
        ' The label shows two lines, the device name and then the state, joined by vbCrLf.
        Label2.Text = "Dongle " + libr.Dongle.DeviceName + vbCrLf
        Label2.Text += "State " + libr.Dongle.State.ToString
    End Sub

    ''' <summary>
    ''' Dongle changes update the label and request a repaint of the chart.
    ''' </summary>
    Private Sub OnDongleChange() Handles dongleNotify.OnDongleChangeEvt
        UpdateDongleLabel()
        S57Control1.Invalidate()
    End Sub

    Private Sub OnCatChange() Handles catNotify.OnChanged
        S57Control1.Invalidate()
    End Sub

    Private Sub GotoNOAASample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles GotoNOAASample.Click
        GotoNOAA()
    End Sub

    Private Sub GotoNOAA()
        GotoPositionAndScale(50000, 61.112, -146.376)
    End Sub

    Private Sub GotoUKHOSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles GotoUKHOSample.Click
        GotoUKHO()
    End Sub

    Private Sub GotoUKHO()
        GotoPositionAndScale(50000, 53.69, -0.2)
    End Sub

    ''' <summary>
    ''' One PixelPoint serves as the anchor for both the position and the scale change.
    ''' </summary>
    Private Sub GotoPositionAndScale(scale As Integer, lat As Double, lon As Double)
        Dim pp As New PixelPoint()
        pp.X = -1 'centre position by default
        pp.Y = -1

        Dim gp As New GeoPoint()
        gp.Lat = lat
        gp.Lon = lon

        draw.SetPosition(gp, pp)
        draw.SetDisplayScale(scale, pp)

        S57Control1.Invalidate()
    End Sub

    Private Sub ChartMouseHover(sender As Object, e As EventArgs) Handles S57Control1.MouseHover
        Dim pp As New PixelPoint()
        ' MousePosition is in screen coordinates, so it is converted to the chart control's client
        ' coordinates.
        pp.X = S57Control1.PointToClient(Control.MousePosition).X
        pp.Y = S57Control1.PointToClient(Control.MousePosition).Y

        Dim depth As Double
        ' DepthAtPoint fills depth through its ByRef argument and returns False when there is no
        ' depth at the point. The result goes only to the console.
        If draw.DepthAtPoint(pp, depth) Then
            Console.WriteLine(depth)
        Else
            Console.WriteLine("No depth available")
        End If
    End Sub


    Private Sub CheckEncImprovements_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEncImprovements.CheckedChanged
        ' The cast is safe here because only CheckEncImprovements is wired to this handler.
        If CType(sender, CheckBox).Checked Then
            draw.DisplaySettings.ImprovementsLevel = S57DisplayImprovements.S57DisplayImprovements_Max
        Else
            draw.DisplaySettings.ImprovementsLevel = S57DisplayImprovements.S57DisplayImprovements_Nothing
        End If

        S57Control1.Invalidate()
    End Sub

    Private Sub BtnCyl_Click(sender As Object, e As EventArgs) Handles BtnCyl.Click
        draw.ProjectionType = S57Projection.S57Projection_Cylindrical
        S57Control1.Invalidate()
        ' The three projection buttons act as a group: the one for the active projection is
        ' disabled and the other two are enabled.
        BtnCyl.Enabled = False
        BtnMercator.Enabled = True
        BtnTangential.Enabled = True
    End Sub
    Private Sub BtnMercator_Click(sender As Object, e As EventArgs) Handles BtnMercator.Click
        draw.ProjectionType = S57Projection.S57Projection_Mercator
        S57Control1.Invalidate()
        BtnCyl.Enabled = True
        BtnMercator.Enabled = False
        BtnTangential.Enabled = True
    End Sub

    Private Sub BtnTangential_Click(sender As Object, e As EventArgs) Handles BtnTangential.Click
        draw.ProjectionType = S57Projection.S57Projection_Tangential
        S57Control1.Invalidate()
        BtnCyl.Enabled = True
        BtnMercator.Enabled = True
        BtnTangential.Enabled = False
    End Sub

End Class
