' Stand-in for the vendor DTM toolkit's GUI control base (MIDETRA.DTM.GUI.Interface.CDtmActiveXInterface):
' a UserControl that shows the states its presentation object pushes and mediates for it.
Imports System.ComponentModel
Imports MIDETRA.DTM.GUI.Interface.Remoting
Imports MIDETRA.DTM.GUI.Pattern.Mediator

Namespace MIDETRA.DTM.GUI.[Interface]
  Public Class CDtmActiveXInterface
    Inherits UserControl
    Implements IGUIControl, IGUIMediator

    Private ReadOnly m_Colleagues As New List(Of CGUILessColleague)
    Protected ReadOnly StatusLine As New Label With {.Dock = DockStyle.Bottom, .Height = 36, .Name = "StatusLine"}
    Public Property DataServer() As IGUIDataServer

    Public Sub New()
      Controls.Add(StatusLine)
    End Sub

#Region " IGUIControl "
    Public Property InvokeId() As String Implements IGUIControl.InvokeId
    Public Property FunctionId() As String Implements IGUIControl.FunctionId
    Public Property CloseRequestedByActionArea() As Boolean Implements IGUIControl.CloseRequestedByActionArea

    Public Overridable ReadOnly Property GetGUIDataSetState() As ParameterState Implements IGUIControl.GetGUIDataSetState
      Get
        Return ParameterState.Valid
      End Get
    End Property

#End Region

#Region " Mediator "
    Public Sub AttachColleague(ByVal aColleague As CGUILessColleague) Implements IGUIMediator.AttachColleague
      m_Colleagues.Add(aColleague)
    End Sub

    Public Sub DetachColleague(ByVal aColleague As CGUILessColleague) Implements IGUIMediator.DetachColleague
      m_Colleagues.Remove(aColleague)
    End Sub

    Protected Sub NotifyColleagues(ByVal aEventId As Integer)
      For Each colleague As CGUILessColleague In m_Colleagues.ToArray()
        colleague.UpdateColleague(New CGUIEventData(aEventId))
      Next
    End Sub
#End Region

    Public ReadOnly Property SynchronizeInvoke() As ISynchronizeInvoke
      Get
        Return Me
      End Get
    End Property

#Region " Life cycle "
    Public Overridable Function InitGUIControl(ByVal aDataServer As IGUIDataServer) As Boolean
      DataServer = aDataServer
      Return True
    End Function

    Public Property ReleaseAllowed() As Boolean

    Public Sub AllowFinalPrepareToRelease()
      ReleaseAllowed = True
    End Sub

    Public Overridable Function ExitGUIControl() As Boolean
      Return ReleaseAllowed
    End Function
#End Region

#Region " Enable and lock "
    Public Property Locked() As Boolean

    Public Sub GuiEnable()
      Enabled = True
    End Sub

    Public Sub GuiDisable()
      Enabled = False
    End Sub

    Public Overridable Sub GuiLock()
      Locked = True
      ShowStates()
    End Sub

    Public Overridable Sub GuiUnLock()
      Locked = False
      ShowStates()
    End Sub
#End Region

#Region " Data "
    Public Overridable Function ValidateGUIControl() As Boolean
      Return True
    End Function

    Public Overridable Sub UpdateGUIControl(ByVal aUpdateAll As Boolean)
    End Sub

    Public Overridable Sub DoApplyToDataSource()
    End Sub

    Public Overridable Function IsValidCyclicRefreshId(ByVal aId As String) As Boolean
      Return False
    End Function

    Public Overridable Sub GuiCyclicRefresh(ByVal aContinued As Boolean, ByVal aId As String)
    End Sub

    Public Property SelectedNode() As String

    Public Overridable Function SetGUISelectNode(ByVal aNodeId As String) As Boolean
      SelectedNode = aNodeId
      ShowStates()
      Return True
    End Function

    ''' <summary>The invoke id of the last read or write the DTM reported done for this GUI.</summary>
    Public Property LastDone() As String

    Public Overridable Function SetGUIDoneReadNodeParameter(ByVal aInvokeId As String) As Boolean
      LastDone = aInvokeId
      Return True
    End Function

    Public Overridable Function SetGUIDoneWriteNodeParameter(ByVal aInvokeId As String) As Boolean
      LastDone = aInvokeId
      Return True
    End Function

    Public Overridable Function SetGUIDoneWriteParameter(ByVal aInvokeId As String) As Boolean
      LastDone = aInvokeId
      Return True
    End Function

    Public Overridable Sub SetGUIDoWriteParameter()
      UpdateGUIControl(True)
    End Sub
#End Region

#Region " States "
    Public Property ConnectionState() As ConnectionStates
    Public Property CommunicationInProgressState() As CommunicationInProgressStates
    Public Property FdtCommunication() As Boolean
    Public Property DataSourceState() As DataSourceStates
    Public Property InstanceDataSetState() As InstanceDataSetStates
    Public Property DeviceDiagnosisState() As DeviceDiagnosisStates
    Public Property UserRole() As UserRoleStates
    Public Property UserLevel() As Integer
    Public Property ProgressText() As String = ""
    Public Property LanguageId() As Integer

    Public Sub SetGUIConnenctionState(ByVal aState As ConnectionStates)
      ConnectionState = aState
      ShowStates()
    End Sub

    Public Sub SetGUICommunicationInProgressState(ByVal aState As CommunicationInProgressStates)
      CommunicationInProgressState = aState
      ShowStates()
    End Sub

    Public Sub SetGUICommunication(ByVal aFdtCommunication As Boolean)
      FdtCommunication = aFdtCommunication
      ShowStates()
    End Sub

    Public Sub SetGUIDataSourceState(ByVal aState As DataSourceStates)
      DataSourceState = aState
      ShowStates()
    End Sub

    Public Sub SetGUIInstanceDataSetState(ByVal aState As InstanceDataSetStates)
      InstanceDataSetState = aState
      ShowStates()
    End Sub

    Public Sub SetGUIDeviceDiagnosisState(ByVal aState As DeviceDiagnosisStates)
      DeviceDiagnosisState = aState
      ShowStates()
    End Sub

    Public Sub SetGUIUserLevel(ByVal aRole As UserRoleStates, ByVal aLevel As Integer)
      UserRole = aRole
      UserLevel = aLevel
      ShowStates()
    End Sub

    Public Sub SetGUIProcessProgress(ByVal aInvokeId As String, ByVal aPercent As Short, ByVal aIsCyclic As Boolean)
      ProgressText = If(aPercent < 0 OrElse aPercent >= 100, "", aPercent & "%")
      ShowStates()
    End Sub

    Public Overridable Sub SetLanguage(ByVal aLcid As Integer)
      LanguageId = aLcid
      ShowStates()
    End Sub

    ''' <summary>Shows the states in the status line at the bottom of the control.</summary>
    Protected Overridable Sub ShowStates()
      StatusLine.Text = String.Format("Connection: {0} | Communication: {1} ({2}) | Data source: {3} | Data set: {4}{5}" & vbCrLf & _
        "Device: {6} | User: {7}, level {8} | Language: {9} {10} {11}", _
        ConnectionState, CommunicationInProgressState, If(FdtCommunication, "FDT", "local"), DataSourceState, InstanceDataSetState, _
        If(Locked, " | locked", ""), DeviceDiagnosisState, UserRole, UserLevel, LanguageId, ProgressText, _
        If(String.IsNullOrEmpty(SelectedNode), "", "| node " & SelectedNode))
    End Sub
#End Region
  End Class
End Namespace
