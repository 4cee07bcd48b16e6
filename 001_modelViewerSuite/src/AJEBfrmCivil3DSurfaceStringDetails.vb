' A dialog that collects a code set name, an optional Civil 3D surface and a breakline-file flag.
' The constructor used decides the preset values: one takes the default code set from the style
' defaults file, one pre-fills all three values for editing, and one presets nothing. On load, the
' combo boxes are filled first and the presets are applied after them. The caller reads cancelled
' after the dialog closes.
Imports ardLibraries
Public Class AJEBfrmCivil3DSurfaceStringDetails

    ''' <summary>
    ''' Stays True unless OK is clicked, so closing the form any other way counts as cancelled.
    ''' </summary>
    Public cancelled As Boolean = True
    Private defaultCodeSet As String
    Private C3DSurface As String
    Private useFLT As Boolean
    Private editMode As Boolean = False
    Private useDefaultCodeSet As Boolean = False

    Public Sub New(defaultCodeSetOBS As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim layerName As String
        Dim codeSet As String
        Dim fileBaseName As String

        Dim styleDefaults As mellavikProjectStylesDefault
        styleDefaults = mellavikProjectStylesDefaultsIO.read(modPublics.zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not styleDefaults Is Nothing Then
            If styleDefaults.DataLoaded Then
                styleDefaults.GetDefaults(layerName, fileBaseName, codeSet)
                ' The layer name returned by GetDefaults becomes the default code set; the base
                ' name and code set it returns are discarded.
                defaultCodeSet = layerName
                useDefaultCodeSet = True
            End If
        End If

    End Sub

    Public Sub New(defaultCodeSet As String, C3DSurface As String, useFLT As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.defaultCodeSet = defaultCodeSet
        Me.C3DSurface = C3DSurface
        Me.useFLT = useFLT
        editMode = True

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub AJEBfrmCivil3DSurfaceStringDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim C3DSurfaceList As List(Of String)
        ' Any exception while reading the lists is swallowed, so the form still opens with
        ' whatever items were added.
        Try
            BELVETECCogoPointManager.readCodeList(modPublics.zdat.filePaths.datafolder & "cogoCodeSets.dat")
            If BELVETECCogoPointManager.codeSetTableList.Count > 0 Then
                For Each setTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
                    cboCodeSets.Items.Add(setTable.name)
                Next
                ' The first code set is a fallback that the edit or default presets below can
                ' replace.
                cboCodeSets.Text = BELVETECCogoPointManager.codeSetTableList(0).name
            End If
            'list civil 3d surfaces 
            C3DSurfaceList = AJEBC3DSurfaceUtils.returnCivil3DSurfaces()
            If Not C3DSurfaceList Is Nothing Then
                ' The blank entry lets the user pick no surface.
                cboSurface.Items.Add("")
                For Each cds As String In C3DSurfaceList
                    cboSurface.Items.Add(cds)
                Next
            End If
        Catch ex As Exception

        End Try

        ' Presets run after the lists are filled, so they override the first-item selection.
        If editMode Then
            cboCodeSets.Text = defaultCodeSet
            cboSurface.Text = C3DSurface
            chkUseBreaklineFile.Checked = useFLT
        End If

        If useDefaultCodeSet Then
            ' An empty default keeps the first code set selected.
            If Not defaultCodeSet = "" Then

                cboCodeSets.Text = defaultCodeSet
            End If

        End If

        belvetecTrans.evaluateForm(Me, True)


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        cancelled = False
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
