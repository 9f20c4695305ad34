' An Outlook add-in that hosts forms in the explorer's web-view pane for SMS, workflow, absence
' and time-tracking, plus a settings dialog and a license-creation window. Each feature has a
' command-bar button, which is used before Outlook 2010, and a ribbon button, which is used from
' Outlook 2010 on. Both buttons of a pair call one shared helper. The workflow, absence and
' time-tracking helpers load the license file and may show expiry or version notices before
' opening their form. Two Outlook events are also handled: a folder switch moves matching sent
' mails into a validated subfolder, and a selection change stamps a pending workflow mail in the
' Inbox.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports ObroVik.MSO

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Diagnostics.Debug
Imports System.Globalization

Imports System
Imports System.Drawing.Imaging
Imports System.Security.Cryptography

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles

Imports WMI_WrapperClass


Imports System.Xml.XPath

#Region " Class - valroTra_OutlookAddIn "

<System.Runtime.InteropServices.Guid("54A79D25-79CD-4338-894A-F38E5DF02D82")> _
<System.Runtime.InteropServices.ProgId("valroTra.OutlookAddIn")> _
Public Class OutlookAddIn
    Inherits OBDELIXAddinModule

    ''' <summary>
    ''' The language texts are loaded in the field initializer, so they exist before
    ''' InitializeComponent runs. They supply the tooltips, the validated-folder name and the
    ''' message texts used below.
    ''' </summary>
    Public objLang As clsLanguages = clsLanguages.LoadXML(Language)
    ''' <summary>
    ''' Holds the result of the last GetWorkflowDataFromSelectetItem call; Nothing means the
    ''' selected item carries no workflow data.
    ''' </summary>
    Public objWrkFlData As clsWorkflow

    ''' <summary>
    ''' These three fields form the pending-mark state. When the flag is True and the entry ID is
    ''' not Nothing, the next Inbox selection change stamps that mail and then resets all three
    ''' fields.
    ''' </summary>
    Public blnSetKennzeichen As Boolean = False
    Public strSelMailEntryID As String = Nothing
    Public strSelMailStoreID As String = Nothing

    ' NOTE: The following procedure is required by the OBDELIX Add-in Wizard
    ' It can be modified using the OBDELIX Add-in Wizard. 
    ' DO NOT modify it using the code editor.
    Friend WithEvents valroTraCmdBar As OBDELIXOlExplorerCommandBar
    ''' <summary>
    ''' The command-bar buttons here and the ribbon buttons from btnSMS2 onward are paired by
    ''' feature, and each pair shares one image index in its image list.
    ''' </summary>
    Friend WithEvents btnSMS As OBDELIXCommandBarButton
    Friend WithEvents btnWorkflow As OBDELIXCommandBarButton
    Friend WithEvents btnAbsence As OBDELIXCommandBarButton
    Friend WithEvents btnTimeCatcher As OBDELIXCommandBarButton
    Friend WithEvents btnLizenzErstellen As OBDELIXCommandBarButton
    Friend WithEvents obdelixOutlookEvents As OBDELIXOutlookAppEvents
    Friend WithEvents valroTraFormsManager As ObroVik.OL.OBDELIXOlFormsManager
    Friend WithEvents frmContainer_frmSMS As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents frmContainer_frmWorkflowAntrag As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents frmContainer_garnovexWorkflowEntscheidung As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents frmContainer_garnovexWorkflowErgebnis As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents frmContainer_garnovexAbsence As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents frmContainer_garnovexTimeCatcher As ObroVik.OL.OBDELIXOlFormsCollectionItem
    Friend WithEvents grpValroTraGroup As ObroVik.MSO.OBDELIXRibbonGroup
    Friend WithEvents btnSMS2 As ObroVik.MSO.OBDELIXRibbonButton
    Friend WithEvents btnWorkflow2 As ObroVik.MSO.OBDELIXRibbonButton
    Friend WithEvents btnAbsence2 As ObroVik.MSO.OBDELIXRibbonButton
    Friend WithEvents btnTimeCatcher2 As ObroVik.MSO.OBDELIXRibbonButton
    Friend WithEvents btnLizenzErstellen2 As ObroVik.MSO.OBDELIXRibbonButton
    Friend WithEvents btnValroTraGroup As ObroVik.MSO.OBDELIXRibbonDialogBoxLauncher
    Friend WithEvents valroTraRibbonTab As ObroVik.MSO.OBDELIXRibbonTab
    Friend WithEvents picTools_16x16 As System.Windows.Forms.PictureBox
    Friend WithEvents picTools_32x32 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList16x16 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList32x32 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' GetContainer creates this container lazily if it is still Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutlookAddIn))
        Me.valroTraCmdBar = New ObroVik.MSO.OBDELIXOlExplorerCommandBar(Me.components)
        Me.btnSMS = New ObroVik.MSO.OBDELIXCommandBarButton(Me.components)
        Me.btnWorkflow = New ObroVik.MSO.OBDELIXCommandBarButton(Me.components)
        Me.btnAbsence = New ObroVik.MSO.OBDELIXCommandBarButton(Me.components)
        Me.btnTimeCatcher = New ObroVik.MSO.OBDELIXCommandBarButton(Me.components)
        Me.btnLizenzErstellen = New ObroVik.MSO.OBDELIXCommandBarButton(Me.components)
        Me.obdelixOutlookEvents = New ObroVik.MSO.OBDELIXOutlookAppEvents(Me.components)
        Me.valroTraFormsManager = New ObroVik.OL.OBDELIXOlFormsManager(Me.components)
        Me.frmContainer_frmSMS = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.frmContainer_frmWorkflowAntrag = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.frmContainer_garnovexWorkflowEntscheidung = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.frmContainer_garnovexWorkflowErgebnis = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.frmContainer_garnovexAbsence = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.frmContainer_garnovexTimeCatcher = New ObroVik.OL.OBDELIXOlFormsCollectionItem(Me.components)
        Me.grpValroTraGroup = New ObroVik.MSO.OBDELIXRibbonGroup(Me.components)
        Me.btnSMS2 = New ObroVik.MSO.OBDELIXRibbonButton(Me.components)
        Me.btnWorkflow2 = New ObroVik.MSO.OBDELIXRibbonButton(Me.components)
        Me.btnAbsence2 = New ObroVik.MSO.OBDELIXRibbonButton(Me.components)
        Me.btnTimeCatcher2 = New ObroVik.MSO.OBDELIXRibbonButton(Me.components)
        Me.btnLizenzErstellen2 = New ObroVik.MSO.OBDELIXRibbonButton(Me.components)
        Me.btnValroTraGroup = New ObroVik.MSO.OBDELIXRibbonDialogBoxLauncher(Me.components)
        Me.valroTraRibbonTab = New ObroVik.MSO.OBDELIXRibbonTab(Me.components)
        Me.picTools_16x16 = New System.Windows.Forms.PictureBox
        Me.picTools_32x32 = New System.Windows.Forms.PictureBox
        Me.ImageList16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32x32 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.picTools_16x16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTools_32x32, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'valroTraCmdBar
        '
        Me.valroTraCmdBar.CommandBarName = "valroTra"
        Me.valroTraCmdBar.CommandBarTag = "1cbca49e-64f8-4bcb-99e8-108863cbe7ee"
        Me.valroTraCmdBar.Controls.Add(Me.btnSMS)
        Me.valroTraCmdBar.Controls.Add(Me.btnWorkflow)
        Me.valroTraCmdBar.Controls.Add(Me.btnAbsence)
        Me.valroTraCmdBar.Controls.Add(Me.btnTimeCatcher)
        Me.valroTraCmdBar.Controls.Add(Me.btnLizenzErstellen)
        Me.valroTraCmdBar.ItemTypes = CType(255, ObroVik.MSO.OBDELIXOlExplorerItemTypes)
        Me.valroTraCmdBar.Temporary = True
        Me.valroTraCmdBar.UpdateCounter = 58
        '
        'btnSMS
        '
        Me.btnSMS.Caption = "<garnovexSMS>"
        Me.btnSMS.ControlTag = "fbb450c6-359f-4347-8ab7-4e9aa61869c8"
        Me.btnSMS.Image = 0
        Me.btnSMS.ImageList = Me.ImageList16x16
        Me.btnSMS.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.btnSMS.Style = ObroVik.MSO.OBDELIXMsoButtonStyle.obdelixMsoButtonIcon
        Me.btnSMS.Tag = "garnovexSMS"
        Me.btnSMS.Temporary = True
        Me.btnSMS.TooltipText = "<garnovexSMS>"
        Me.btnSMS.UpdateCounter = 34
        '
        'btnWorkflow
        '
        Me.btnWorkflow.Caption = "<garnovexWorkflow>"
        Me.btnWorkflow.ControlTag = "e510ce94-f53e-42aa-9f02-8b809e6f9b3b"
        Me.btnWorkflow.Image = 1
        Me.btnWorkflow.ImageList = Me.ImageList16x16
        Me.btnWorkflow.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.btnWorkflow.Style = ObroVik.MSO.OBDELIXMsoButtonStyle.obdelixMsoButtonIcon
        Me.btnWorkflow.Tag = "garnovexWorkflow"
        Me.btnWorkflow.Temporary = True
        Me.btnWorkflow.TooltipText = "<garnovexWorkflow>"
        Me.btnWorkflow.UpdateCounter = 44
        '
        'btnAbsence
        '
        Me.btnAbsence.Caption = "<garnovexAbsence>"
        Me.btnAbsence.ControlTag = "60498b9b-25e5-4327-9f21-9c6543951566"
        Me.btnAbsence.Image = 2
        Me.btnAbsence.ImageList = Me.ImageList16x16
        Me.btnAbsence.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.btnAbsence.Style = ObroVik.MSO.OBDELIXMsoButtonStyle.obdelixMsoButtonIcon
        Me.btnAbsence.Tag = "garnovexAbsence"
        Me.btnAbsence.Temporary = True
        Me.btnAbsence.TooltipText = "<garnovexAbsence>"
        Me.btnAbsence.UpdateCounter = 54
        '
        'btnTimeCatcher
        '
        Me.btnTimeCatcher.Caption = "<garnovexTimeCatcher>"
        Me.btnTimeCatcher.ControlTag = "ce2de9d8-a5f3-43a9-b938-5c9f28584cf2"
        Me.btnTimeCatcher.Image = 3
        Me.btnTimeCatcher.ImageList = Me.ImageList16x16
        Me.btnTimeCatcher.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.btnTimeCatcher.Style = ObroVik.MSO.OBDELIXMsoButtonStyle.obdelixMsoButtonIcon
        Me.btnTimeCatcher.Tag = "garnovexTimeCatcher"
        Me.btnTimeCatcher.Temporary = True
        Me.btnTimeCatcher.UpdateCounter = 26
        '
        'btnLizenzErstellen
        '
        Me.btnLizenzErstellen.Caption = "<Lizenz erstellen>"
        Me.btnLizenzErstellen.ControlTag = "59a4e6be-586f-4f29-a2bc-d35dbcf8b08b"
        Me.btnLizenzErstellen.Image = 4
        Me.btnLizenzErstellen.ImageList = Me.ImageList16x16
        Me.btnLizenzErstellen.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.btnLizenzErstellen.Style = ObroVik.MSO.OBDELIXMsoButtonStyle.obdelixMsoButtonIcon
        Me.btnLizenzErstellen.Tag = "btnLizenzErstellen"
        Me.btnLizenzErstellen.Temporary = True
        Me.btnLizenzErstellen.UpdateCounter = 22
        Me.btnLizenzErstellen.Visible = False
        '
        'valroTraFormsManager
        '
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_frmSMS)
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_frmWorkflowAntrag)
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_garnovexWorkflowEntscheidung)
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_garnovexWorkflowErgebnis)
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_garnovexAbsence)
        Me.valroTraFormsManager.Items.Add(Me.frmContainer_garnovexTimeCatcher)
        Me.valroTraFormsManager.SetOwner(Me)
        '
        'frmContainer_frmSMS
        '
        Me.frmContainer_frmSMS.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_frmSMS.FormClassName = "valroTra.frmSMS"
        '
        'frmContainer_frmWorkflowAntrag
        '
        Me.frmContainer_frmWorkflowAntrag.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_frmWorkflowAntrag.FormClassName = "valroTra.frmWorkflowAntrag"
        '
        'frmContainer_garnovexWorkflowEntscheidung
        '
        Me.frmContainer_garnovexWorkflowEntscheidung.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_garnovexWorkflowEntscheidung.FormClassName = "valroTra.frmWorkflowEntscheidung"
        '
        'frmContainer_garnovexWorkflowErgebnis
        '
        Me.frmContainer_garnovexWorkflowErgebnis.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_garnovexWorkflowErgebnis.FormClassName = "valroTra.frmWorkflowErgebnis"
        '
        'frmContainer_garnovexAbsence
        '
        Me.frmContainer_garnovexAbsence.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_garnovexAbsence.FormClassName = "valroTra.frmAbsenceMain"
        '
        'frmContainer_garnovexTimeCatcher
        '
        Me.frmContainer_garnovexTimeCatcher.ExplorerLayout = ObroVik.OL.OBDELIXOlExplorerLayout.WebViewPane
        Me.frmContainer_garnovexTimeCatcher.FormClassName = "valroTra.frmTimeCatcherMain"
        Me.frmContainer_garnovexTimeCatcher.UseOfficeThemeForBackground = True
        '
        'grpValroTraGroup
        '
        Me.grpValroTraGroup.Caption = "valroTra - Outlook AddIn Suite"
        Me.grpValroTraGroup.Controls.Add(Me.btnSMS2)
        Me.grpValroTraGroup.Controls.Add(Me.btnWorkflow2)
        Me.grpValroTraGroup.Controls.Add(Me.btnAbsence2)
        Me.grpValroTraGroup.Controls.Add(Me.btnTimeCatcher2)
        Me.grpValroTraGroup.Controls.Add(Me.btnLizenzErstellen2)
        Me.grpValroTraGroup.Controls.Add(Me.btnValroTraGroup)
        Me.grpValroTraGroup.Id = "obdelixRibbonGroup_42824b4720e049e58b0a9ed4f2cfa7b3"
        Me.grpValroTraGroup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.grpValroTraGroup.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        '
        'btnSMS2
        '
        Me.btnSMS2.Caption = "garnovexSMS"
        Me.btnSMS2.Id = "obdelixRibbonButton_1ac3ef84f489495cbe979d42f33b679f"
        Me.btnSMS2.Image = 0
        Me.btnSMS2.ImageList = Me.ImageList32x32
        Me.btnSMS2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnSMS2.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        Me.btnSMS2.Size = ObroVik.MSO.OBDELIXRibbonXControlSize.Large
        '
        'btnWorkflow2
        '
        Me.btnWorkflow2.Caption = "garnovexWorkflow"
        Me.btnWorkflow2.Id = "obdelixRibbonButton_5ee504bae8204a11b765a1d646393d6c"
        Me.btnWorkflow2.Image = 1
        Me.btnWorkflow2.ImageList = Me.ImageList32x32
        Me.btnWorkflow2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnWorkflow2.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        Me.btnWorkflow2.Size = ObroVik.MSO.OBDELIXRibbonXControlSize.Large
        '
        'btnAbsence2
        '
        Me.btnAbsence2.Caption = "garnovexAbsence"
        Me.btnAbsence2.Id = "obdelixRibbonButton_fadb185bc753469e9c901fad368690b3"
        Me.btnAbsence2.Image = 2
        Me.btnAbsence2.ImageList = Me.ImageList32x32
        Me.btnAbsence2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnAbsence2.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        Me.btnAbsence2.Size = ObroVik.MSO.OBDELIXRibbonXControlSize.Large
        '
        'btnTimeCatcher2
        '
        Me.btnTimeCatcher2.Caption = "garnovexTimeCatcher"
        Me.btnTimeCatcher2.Id = "obdelixRibbonButton_754e437131764f3087c0af6e2151c42c"
        Me.btnTimeCatcher2.Image = 3
        Me.btnTimeCatcher2.ImageList = Me.ImageList32x32
        Me.btnTimeCatcher2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnTimeCatcher2.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        Me.btnTimeCatcher2.Size = ObroVik.MSO.OBDELIXRibbonXControlSize.Large
        '
        'btnLizenzErstellen2
        '
        Me.btnLizenzErstellen2.Caption = "Lizenz"
        Me.btnLizenzErstellen2.Id = "obdelixRibbonButton_89037a55fb1845afb0ef08c5e253a75e"
        Me.btnLizenzErstellen2.Image = 4
        Me.btnLizenzErstellen2.ImageList = Me.ImageList32x32
        Me.btnLizenzErstellen2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.btnLizenzErstellen2.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        Me.btnLizenzErstellen2.Size = ObroVik.MSO.OBDELIXRibbonXControlSize.Large
        Me.btnLizenzErstellen2.Visible = False
        '
        'btnValroTraGroup
        '
        Me.btnValroTraGroup.Id = "obdelixRibbonDialogBoxLauncher_a2831edd67d64426bb11ee2526a3de3b"
        Me.btnValroTraGroup.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        '
        'valroTraRibbonTab
        '
        Me.valroTraRibbonTab.Caption = "valroTra"
        Me.valroTraRibbonTab.Controls.Add(Me.grpValroTraGroup)
        Me.valroTraRibbonTab.Id = "obdelixRibbonTab_14598aaecf654aceb4c00fcf3db0c02b"
        Me.valroTraRibbonTab.IdMso = "TabMail"
        Me.valroTraRibbonTab.Ribbons = ObroVik.MSO.OBDELIXRibbons.msrOutlookExplorer
        '
        'picTools_16x16
        '
        Me.picTools_16x16.Image = CType(resources.GetObject("picTools_16x16.Image"), System.Drawing.Image)
        Me.picTools_16x16.Location = New System.Drawing.Point(0, 0)
        Me.picTools_16x16.Name = "picTools_16x16"
        Me.picTools_16x16.Size = New System.Drawing.Size(16, 16)
        Me.picTools_16x16.TabIndex = 0
        Me.picTools_16x16.TabStop = False
        '
        'picTools_32x32
        '
        Me.picTools_32x32.Image = CType(resources.GetObject("picTools_32x32.Image"), System.Drawing.Image)
        Me.picTools_32x32.Location = New System.Drawing.Point(0, 0)
        Me.picTools_32x32.Name = "picTools_32x32"
        Me.picTools_32x32.Size = New System.Drawing.Size(32, 32)
        Me.picTools_32x32.TabIndex = 0
        Me.picTools_32x32.TabStop = False
        '
        'ImageList16x16
        '
        Me.ImageList16x16.ImageStream = CType(resources.GetObject("ImageList16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16x16.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList16x16.Images.SetKeyName(0, "garnovexSMS2.png")
        Me.ImageList16x16.Images.SetKeyName(1, "garnovexWorkflow2.png")
        Me.ImageList16x16.Images.SetKeyName(2, "garnovexAbsence2.png")
        Me.ImageList16x16.Images.SetKeyName(3, "garnovexTimeCatcher2.png")
        Me.ImageList16x16.Images.SetKeyName(4, "Lizenz2.png")
        '
        'ImageList32x32
        '
        Me.ImageList32x32.ImageStream = CType(resources.GetObject("ImageList32x32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32x32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32x32.Images.SetKeyName(0, "garnovexSMS.png")
        Me.ImageList32x32.Images.SetKeyName(1, "garnovexWorkflow.png")
        Me.ImageList32x32.Images.SetKeyName(2, "garnovexAbsence.png")
        Me.ImageList32x32.Images.SetKeyName(3, "garnovexTimeCatcher.png")
        Me.ImageList32x32.Images.SetKeyName(4, "Lizenz.png")
        '
        'OutlookAddIn
        '
        Me.AddinName = "valroTra - Outlook AddIn Suite"
        Me.PageTitle = "valroTra - Outlook AddIn Suite"
        Me.PageType = "valroTra.valroTra_PropertyPage"
        Me.RegisterForAllUsers = True
        Me.SupportedApps = ObroVik.MSO.OBDELIXOfficeHostApp.ohaOutlook
        CType(Me.picTools_16x16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTools_32x32, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' Returns the component container.
    ''' </summary>
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        ' Creating the container on demand means callers never get Nothing, even before
        ' InitializeComponent has run.
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        Return components
    End Function

    ''' <summary>
    ''' Occurs when the Add-in is registered using regsvr32.exe.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As System.Type)
        ' COM registration calls this shared method with the add-in type, and the framework helper
        ' does the registry work.
        OBDELIXRegister(t)
    End Sub

    ''' <summary>
    ''' Occurs when the Add-in is unregistered.
    ''' </summary>
    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As System.Type)
        OBDELIXUnregister(t)
    End Sub


    ''' <summary> 
    ''' The UninstallControls method overrides the OBDELIXAddinModule method 
    ''' to remove all UI elements associated with the Add-in 
    ''' if the Add-in UI was not successfully disconnected.
    ''' </summary> 
    Public Overrides Sub UninstallControls()
        ' Only delegates to the base class, which removes the add-in's UI elements.
        MyBase.UninstallControls()
    End Sub


    Public Sub New()
        ' The base constructor must run before InitializeComponent, because the designer code adds
        ' controls to the module.
        MyBase.New()
        InitializeComponent()

        ' To enable visual styles for the controls
        System.Windows.Forms.Application.EnableVisualStyles()
        ' Pumps pending window messages once after visual styles are enabled.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ' You can access the OutlookApp property to get to the 
    ' Outlook Application object: OutlookApp.ActiveExplorer.
    Friend ReadOnly Property OutlookApp() As Outlook._Application
        Get
            ' Returns the add-in host as an Outlook Application object
            Return CType(HostApplication, Outlook._Application)
        End Get
    End Property

#Region " ""valroTra"" Commandbar "

    ''' <summary>
    ''' Each click handler below only forwards to a helper, so a feature's behaviour changes in one
    ''' place for both its command-bar and ribbon button.
    ''' </summary>
    Private Sub btnSMS_Click(ByVal sender As Object) Handles btnSMS.Click
        ShowWebView4psoSMS()
    End Sub

    Private Sub btnSMS2_OnClick(ByVal sender As System.Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As System.Boolean) Handles btnSMS2.OnClick
        ShowWebView4psoSMS()
    End Sub

    Private Sub btnWorkflow_Click(ByVal sender As Object) Handles btnWorkflow.Click
        ShowWebView_garnovexWorkflow()
    End Sub

    Private Sub btnWorkflow2_OnClick(ByVal sender As System.Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As System.Boolean) Handles btnWorkflow2.OnClick
        ShowWebView_garnovexWorkflow()
    End Sub

    Private Sub btnAbsence_Click(ByVal sender As System.Object) Handles btnAbsence.Click
        ShowWebView_garnovexAbsence()
    End Sub

    Private Sub btnAbsence2_OnClick(ByVal sender As System.Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As System.Boolean) Handles btnAbsence2.OnClick
        ShowWebView_garnovexAbsence()
    End Sub

    Private Sub btnTimeCatcher_Click(ByVal sender As System.Object) Handles btnTimeCatcher.Click
        ShowWebView_garnovexTimeCatcher()
    End Sub

    Private Sub btnTimeCatcher2_OnClick(ByVal sender As Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As Boolean) Handles btnTimeCatcher2.OnClick
        ShowWebView_garnovexTimeCatcher()
    End Sub

    Private Sub btnLizenzErstellen_Click(ByVal sender As System.Object) Handles btnLizenzErstellen.Click
        ShowWindows_CreateLicense()
    End Sub

    Private Sub btnLizenzErstellen2_OnClick(ByVal sender As System.Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As System.Boolean) Handles btnLizenzErstellen2.OnClick
        ShowWindows_CreateLicense()
    End Sub

    ''' <summary>
    ''' The group's dialog-box launcher opens the settings form modally. Any exception goes to
    ''' HandleExeption instead of reaching Outlook.
    ''' </summary>
    Private Sub btnValroTraGroup_OnAction(ByVal sender As System.Object, ByVal control As ObroVik.MSO.IRibbonControl, ByVal pressed As System.Boolean) Handles btnValroTraGroup.OnAction

        Try

            Dim SettingsForm As New frmValroTra_PropertyPage
            SettingsForm.ShowDialog()

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs before the explorer changes folder. When the user enters Sent Items or the validated
    ''' subfolder, sent mails whose subject equals the license key and that have no attachments are
    ''' marked read and moved into that subfolder.
    ''' </summary>
    Private Sub obdelixOutlookEvents_ExplorerBeforeFolderSwitch(ByVal sender As Object, ByVal e As ObroVik.MSO.OBDELIXOlExplorerBeforeFolderSwitchEventArgs) Handles obdelixOutlookEvents.ExplorerBeforeFolderSwitch

        Dim i As Integer
        Dim fldSrc As Outlook.MAPIFolder = Nothing
        Dim fldSentMailsDefault As Outlook.MAPIFolder = Nothing
        Dim fldsValidatedMails As Outlook.MAPIFolder = Nothing
        Dim oMailItem As Outlook.MailItem
        Dim oItems As Outlook.Items

        Try
            ' Nothing happens unless the SMS button is enabled in the settings.
            If ShowButtonGarnovexSMS Then
                fldSrc = CType(e.NewFolder, Outlook.MAPIFolder)
                fldSentMailsDefault = OutlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)

                ' Folders are matched by display name against the localized text TXT0006, not by
                ' entry ID.
                If fldSrc.Name = objLang.garnovexSMS.TXT0006 Then
                    'Die Mails wurden bereits validiert
                    fldsValidatedMails = fldSrc
                Else
                    'Unterordner anlegen in dem alle Mails nach der Validierung verschoben werden
                    If fldSrc.Name = fldSentMailsDefault.Name Then
                        If fldSentMailsDefault.Folders.Count > 0 Then
                            For i = 1 To fldSentMailsDefault.Folders.Count
                                If fldSentMailsDefault.Folders(i).Name = objLang.garnovexSMS.TXT0006 Then
                                    fldsValidatedMails = fldSentMailsDefault.Folders.Item(i)
                                    Exit For
                                End If
                            Next
                        End If
                        If fldsValidatedMails Is Nothing Then fldsValidatedMails = fldSentMailsDefault.Folders.Add(objLang.garnovexSMS.TXT0006)
                    End If
                End If

                ' fldsValidatedMails stays Nothing for any other folder, and then no mail is
                ' moved.
                If fldsValidatedMails IsNot Nothing Then
                    ' Items are always taken from Sent Items, even when the switch is into the
                    ' subfolder. With a key of ABC, the filter reads [Subject] = "ABC".
                    oItems = fldSentMailsDefault.Items.Restrict("[Subject] = """ & GetLicenseKey() & """")

                    ' Moving an item out of the restricted collection shifts the later indices, so
                    ' the loop walks backwards from Count to 1.
                    For i = oItems.Count To 1 Step -1
                        oMailItem = CType(oItems(i), Outlook.MailItem)

                        If oMailItem.Attachments.Count = 0 Then
                            oMailItem.UnRead = False
                            oMailItem.Move(fldsValidatedMails)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        Finally
            ' The COM references are dropped whether or not an error occurred.
            oMailItem = Nothing
            oItems = Nothing

            fldSrc = Nothing
            fldSentMailsDefault = Nothing
            fldsValidatedMails = Nothing
        End Try

    End Sub

    Private Sub obdelixOutlookEvents_ExplorerSelectionChange(ByVal sender As Object, ByVal explorer As Object) Handles obdelixOutlookEvents.ExplorerSelectionChange
        '    Nachdem der Benutzer in der Inbox einen neuen Workfloweingang bearbeitet hatte,
        '        blnSetKennzeichen = True
        '        strSelMailEntryID = SelectetItem.EntryID
        '        strSelMailStoreID = SelectetItem.Parent.ParentFolder.StoreID
        '    gesetzt, sodass nun hier die Mail als Bearbeitet markiert werden kann sobald der Benutzer ein
        '    andere Mail in der Vorschau anzeigt

        Dim objExpl As Outlook.Explorer = TryCast(explorer, Outlook.Explorer)
        Dim SelectetItem As Outlook.MailItem = Nothing
        Dim myUserProperty As Outlook.UserProperty = Nothing
        Dim flg As Outlook.OlFlagStatus = Outlook.OlFlagStatus.olNoFlag

        ' Stamping only happens while the Inbox, compared by entry ID, is the current folder.
        ' Selections in other folders leave the pending state untouched.
        If objExpl.CurrentFolder.EntryID = OutlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).EntryID Then
            If blnSetKennzeichen AndAlso strSelMailEntryID IsNot Nothing Then
                Try
                    ' The store ID is passed along with the entry ID so that the mail is found in
                    ' the right store.
                    SelectetItem = CType(Me.OutlookApp.Session.GetItemFromID(strSelMailEntryID, strSelMailStoreID), Outlook.MailItem)
                Catch ex As COMException
                    ' The mail can no longer be found under this ID, so the pending mark is dropped.
                    blnSetKennzeichen = False
                    strSelMailEntryID = Nothing
                    strSelMailStoreID = Nothing
                    Exit Sub
                End Try
                ' The processing time is stored as a date/time user property, and the property is
                ' not added to the folder's fields.
                myUserProperty = SelectetItem.UserProperties.Add("garnovexWorkflowInfo:EMailProcessed", Outlook.OlUserPropertyType.olDateTime, False)
                myUserProperty.Value = Date.Now

                ' The configured flag status is applied only when it is something other than
                ' olNoFlag; otherwise the mail's existing flag is kept.
                flg = CType(DecidedApplicationFlag, Outlook.OlFlagStatus)
                If flg <> Outlook.OlFlagStatus.olNoFlag Then
                    SelectetItem.FlagStatus = flg
                End If

                SelectetItem.Save()

                ' Cleared only after Save succeeds, so each mail is marked once; if a step after
                ' the lookup throws, the mark stays pending for the next selection change.
                blnSetKennzeichen = False
                strSelMailEntryID = Nothing
                strSelMailStoreID = Nothing
            End If
        End If


    End Sub

#End Region


#Region " Form Helper Functions "

    ''' <summary>
    ''' The license form opens only for one fixed machine name and user name, compared in upper
    ''' case. Any other combination does nothing.
    ''' </summary>
    Private Sub ShowWindows_CreateLicense()
        Dim LizenzForm As frmLizenz

        If System.Environment.MachineName.ToUpper = "DEVBOX_01" And System.Environment.UserName.ToUpper = "DEVUSER" Then
            LizenzForm = New frmLizenz()
            LizenzForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Decides which workflow form to show. With no workflow data on the selected item, the request
    ''' form opens. Approved or declined data opens the result form. Pending, missing-log or message
    ''' states open the decision form. Any other state falls back to the request form.
    ''' </summary>
    Private Sub ShowWebView_garnovexWorkflow()
        Dim Lizenz As clsLizenz
        Dim dtmSelectedProcessDate As Date
        Dim strMessage As String

        Try
            ' In offline mode the workflow form is not opened at all.
            If IsOfflineMode("garnovexWorkflow", objLang) Then Exit Sub

            Lizenz = New clsLizenz(LicenseFile)
            Lizenz.Load()

            ' When a fixed trial expiry date is set, the license checks are skipped entirely.
            If Not dtmFixedTrialPeriodExpireDate.HasValue Then
                ' This block is entered only when the trial has expired or the module is licensed.
                ' An unlicensed module inside the trial period shows no notice.
                If IsExpired() OrElse Lizenz.garnovexWorkflow_IsLicensed Then
                    If Not Lizenz.garnovexWorkflow_IsLicensed Then
                        clsWaiting.ShowWaitingInfo_ExpiryDate()
                    Else
                        ' Major and minor are joined with the culture's decimal separator and
                        ' compared as decimals. For example, with assembly 3.2 and license 3.1 the
                        ' values differ, and the notice receives "3.2" and "3.1".
                        If CDec(CStr(GetAssemblyVersion_Major()) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(GetAssemblyVersion_Minor())) <> CDec(CStr(Lizenz.Major) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(Lizenz.Minor)) Then
                            ' The notice does not stop the flow; the workflow form is still opened
                            ' below.
                            clsWaiting.ShowWaitingInfo_LicenseForOtherVersion(CStr(GetAssemblyVersion_Major()) & "." & CStr(GetAssemblyVersion_Minor()), CStr(Lizenz.Major) & "." & CStr(Lizenz.Minor))
                        End If
                    End If

                End If
            End If

            objWrkFlData = GetWorkflowDataFromSelectetItem()

            If objWrkFlData Is Nothing Then
                ShowWebView4psoWorkflowAntrag()
            Else
                Select Case GetApplicationState(objWrkFlData)
                    Case AppState.isApproved, AppState.isDeclined
                        ShowWebView4psoWorkflowErgebnis()

                    Case AppState.isPending, AppState.MissingConvLog, AppState.Message2Recipient
                        dtmSelectedProcessDate = GetSelectedEMailProcessDate()
                        ' 1 January 1900 is treated as meaning the mail has no processed date, so
                        ' the reminder appears only for mails that were already handled.
                        If dtmSelectedProcessDate <> New Date(1900, 1, 1, 0, 0, 0) Then
                            strMessage = objLang.garnovexWorkflow.TXT0114
                            ' The placeholder %1 in the localized text is replaced with the stored
                            ' processing time.
                            strMessage = strMessage.Replace("%1", dtmSelectedProcessDate.ToString)
                            MessageBox.Show(strMessage, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If

                        ShowWebView4psoWorkflowEntscheidung()
                        Exit Sub

                    Case Else
                        ShowWebView4psoWorkflowAntrag()
                        Exit Sub

                End Select
            End If

        Catch ex As Exception
            HandleExeption(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same offline check and license checks as the workflow helper, then always opens the
    ''' absence form unless an exception occurred.
    ''' </summary>
    Private Sub ShowWebView_garnovexAbsence()
        Dim Lizenz As clsLizenz

        Try
            If IsOfflineMode("garnovexAbsence", objLang) Then Exit Sub

            Lizenz = New clsLizenz(LicenseFile)
            Lizenz.Load()

            If Not dtmFixedTrialPeriodExpireDate.HasValue Then
                If IsExpired() OrElse Lizenz.garnovexAbsence_IsLicensed Then
                    If Not Lizenz.garnovexAbsence_IsLicensed Then
                        clsWaiting.ShowWaitingInfo_ExpiryDate()
                    Else
                        If CDec(CStr(GetAssemblyVersion_Major()) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(GetAssemblyVersion_Minor())) <> CDec(CStr(Lizenz.Major) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(Lizenz.Minor)) Then
                            clsWaiting.ShowWaitingInfo_LicenseForOtherVersion(CStr(GetAssemblyVersion_Major()) & "." & CStr(GetAssemblyVersion_Minor()), CStr(Lizenz.Major) & "." & CStr(Lizenz.Minor))
                        End If
                    End If

                End If
            End If

            ShowWebView4psoAbsence()

        Catch ex As Exception
            HandleExeption(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Runs the same license checks but without an offline-mode check, then opens the time-tracking
    ''' form.
    ''' </summary>
    Private Sub ShowWebView_garnovexTimeCatcher()
        Dim Lizenz As clsLizenz

        Try
            Lizenz = New clsLizenz(LicenseFile)
            Lizenz.Load()

            If Not dtmFixedTrialPeriodExpireDate.HasValue Then
                If IsExpired() OrElse Lizenz.garnovexTimeCatcher_IsLicensed Then
                    If Not Lizenz.garnovexTimeCatcher_IsLicensed Then
                        clsWaiting.ShowWaitingInfo_ExpiryDate()
                    Else
                        If CDec(CStr(GetAssemblyVersion_Major()) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(GetAssemblyVersion_Minor())) <> CDec(CStr(Lizenz.Major) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & CStr(Lizenz.Minor)) Then
                            clsWaiting.ShowWaitingInfo_LicenseForOtherVersion(CStr(GetAssemblyVersion_Major()) & "." & CStr(GetAssemblyVersion_Minor()), CStr(Lizenz.Major) & "." & CStr(Lizenz.Minor))
                        End If
                    End If

                End If
            End If

            ShowWebView4psoTimeCatcher()

        Catch ex As Exception
            HandleExeption(ex)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs once the add-in has started. It fills localized tooltips, then picks either the ribbon
    ''' or the command bar by Outlook version and applies each button's visibility from the
    ''' settings.
    ''' </summary>
    Private Sub AddinModule_AddinStartupComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AddinStartupComplete

        btnSMS.TooltipText = "garnovexSMS - " & objLang.garnovexSMS.TXT0001
        btnWorkflow.TooltipText = "garnovexWorkflow - " & objLang.garnovexWorkflow.TXT0001
        btnAbsence.TooltipText = "garnovexAbsence - " & objLang.garnovexAbsence.TXT0115
        btnTimeCatcher.TooltipText = "garnovexTimeCatcher - " & objLang.garnovexTimeCatcher.TXT0001

        btnSMS2.ScreenTip = "garnovexSMS"
        btnSMS2.SuperTip = objLang.garnovexSMS.TXT0001
        btnWorkflow2.ScreenTip = "garnovexWorkflow"
        btnWorkflow2.SuperTip = objLang.garnovexWorkflow.TXT0001
        btnAbsence2.ScreenTip = "garnovexAbsence"
        btnAbsence2.SuperTip = objLang.garnovexAbsence.TXT0115
        btnTimeCatcher2.ScreenTip = "garnovexTimeCatcher"
        btnTimeCatcher2.SuperTip = objLang.garnovexTimeCatcher.TXT0001



        ' relevant ab Outlook 2010
        If GetOutlookVersion() >= 2010 Then
            valroTraRibbonTab.Visible = True
            valroTraCmdBar.UseForRibbon = False
        Else
            valroTraCmdBar.Visible = True
        End If

        If GetOutlookVersion() >= 2010 Then
            btnSMS2.Visible = ShowButtonGarnovexSMS
            btnWorkflow2.Visible = ShowButtonGarnovexWorkflow
            btnAbsence2.Visible = ShowButtonGarnovexAbsence
            btnTimeCatcher2.Visible = ShowButtonGarnovexTimeCatcher
        Else
            btnSMS.Visible = ShowButtonGarnovexSMS
            btnWorkflow.Visible = ShowButtonGarnovexWorkflow
            btnAbsence.Visible = ShowButtonGarnovexAbsence
            btnTimeCatcher.Visible = ShowButtonGarnovexTimeCatcher
        End If

        ' On the fixed developer machine only the ribbon license button is made visible. On any
        ' other machine both license buttons are hidden.
        If System.Environment.MachineName.ToUpper = "DEVBOX_01" And System.Environment.UserName.ToUpper = "DEVUSER" Then
            btnLizenzErstellen2.Visible = True
        Else
            btnLizenzErstellen.Visible = False
            btnLizenzErstellen2.Visible = False
        End If

        ' relevant ab Outlook 2010
        If GetOutlookVersion() >= 2010 Then
            ' Invalidate makes the ribbon fetch the changed captions, tips and visibility again;
            ' without it the ribbon would keep the values it read when it was first loaded.
            valroTraRibbonTab.Invalidate()
            grpValroTraGroup.Invalidate()
        End If

    End Sub

End Class

#End Region
