' Stand-in for the vendor DTM toolkit's PROFIBUS DTM base (DtmMainLib.DtmMain.CDtmMainPrototypeProfibus):
' loads the DTM's data model from XMLData\DTMDataModel.xml, runs its functions by reflection, connects
' the device stand-in, and serves as the data server of the DTM's GUIs.
Imports System.IO
Imports MIDETRA.DTM.[Global].Tracing
Imports MIDETRA.DTM.GUI.[Interface]
Imports MIDETRA.DTM.GUI.[Interface].Remoting
Imports MIDETRA.DTM.GUI.ParameterControl
Imports MIDETRA.DTM.Model.DataModel
Imports MIDETRA.DTM.PrivateFunctions
Imports MIDETRA.DTM.DeviceDTM.Presentation

Namespace DtmMainLib.DtmMain
  Public Class CDtmMainPrototypeProfibus
    Implements IGUIDataServer, IGUIMirror, IGUIDataState, IGUICommunicator, IGUIAppEnvironment, IAppEnvironment, IParameterSource

    Public ReadOnly InstallPath As String
    Public ReadOnly Tracer As New CMethodTracer
    Public ReadOnly DataModel As New DataSet
    Public ReadOnly Items As New Dictionary(Of String, CDtmItem)
    ''' <summary>Set by the frame when it hands the DTM its runtime context.</summary>
    Public Property RTContext() As Object
    ''' <summary>The frame's dialog: shows a DTM message and returns the answer.</summary>
    Public Property FrameDialog As Func(Of String, String, MessageBoxButtons, MessageBoxIcon, MessageBoxDefaultButton, DialogResult) = _
      Function(text, caption, buttons, icon, defaultButton) MessageBox.Show(text, caption, buttons, icon, defaultButton)
    ''' <summary>Where the frame keeps this DTM instance's data set; Nothing keeps it in memory only.</summary>
    Public Property DataSetPath() As String

    Private ReadOnly m_Observers As New Dictionary(Of MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, List(Of MIDETRA.DTM.GUI.Interface.IGUIObserver))
    Private ReadOnly m_Recorded As New Dictionary(Of String, KeyValuePair(Of String, Dictionary(Of String, String)))
    Private m_Device As Global.Device.CPADevice
    Private m_CurrentAction As TCurrentAction = TCurrentAction.NO_ACTION

    Public Event OpenRequested(ByVal aFunctionId As String, ByVal aNodeId As String)
    Public Event CloseRequested(ByVal aInvokeId As String)
    Public Event GuiTerminated(ByVal aInvokeId As String, ByVal aDeviceDataSource As Boolean)

    Public Sub New(ByVal aInstallPath As String, ByVal aRemote As Boolean)
      InstallPath = aInstallPath
      IsRemote = aRemote
      DataModel.ReadXml(Path.Combine(aInstallPath, "XMLData", "DTMDataModel.xml"))
      For Each row As DataRow In DataModel.Tables("Item").Rows
        Dim item As New CDtmItem(Field(row, "ID"), Field(row, "Name"), Field(row, "Default"), Field(row, "Unit"), Field(row, "CommItem"))
        Items(item.ID) = item
        AddHandler item.ValueChanged, AddressOf OnItemChanged
      Next
      m_Observers(MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext.ebcFdt10CommLock) = New List(Of MIDETRA.DTM.GUI.Interface.IGUIObserver)
      m_Observers(MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock) = New List(Of MIDETRA.DTM.GUI.Interface.IGUIObserver)
    End Sub

    Private Shared Function Field(ByVal aRow As DataRow, ByVal aColumn As String) As String
      If Not aRow.Table.Columns.Contains(aColumn) OrElse aRow.IsNull(aColumn) Then Return ""
      Return CStr(aRow(aColumn))
    End Function

    ''' <summary>A value the DTM holds itself (no communication item) changed: every GUI brings its view up to
    ''' date. Device values are the business of the panel that transfers them.</summary>
    Private Sub OnItemChanged(ByVal aItem As CDtmItem)
      If aItem.CommunicationItem = "" Then NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.PropertiesUpdateRequested)
    End Sub

    Public Overridable Sub AboutDialog()
      FrameDialog.Invoke("Device Type Manager", "About this DTM", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

#Region " Functions "
    ''' <summary>The DTM's functions: Function rows (ID, Name, Assembly, Type, Method, Args).</summary>
    Public ReadOnly Property Functions() As DataRowCollection
      Get
        Return DataModel.Tables("Function").Rows
      End Get
    End Property

    Public Function FindFunction(ByVal aFunctionId As String) As DataRow
      For Each row As DataRow In Functions
        If Field(row, "ID") = aFunctionId Then Return row
      Next
      Return Nothing
    End Function

    ''' <summary>The class a function row names, loaded from its assembly in the install folder.</summary>
    Private Function FunctionType(ByVal aRow As DataRow) As Type
      Return New CPrivateFunction().AssemblyResolve(InstallPath, Field(aRow, "Assembly")).GetType(Field(aRow, "Type"), True)
    End Function

    ''' <summary>True for a function that computes (a method not returning a panel), False for one that opens a panel.</summary>
    Public Function IsDataFunction(ByVal aFunctionId As String) As Boolean
      Dim row As DataRow = FindFunction(aFunctionId)
      If Field(row, "Method") = "" Then Return False
      Return Not GetType(IExternGUIControl).IsAssignableFrom(FunctionType(row).GetMethod(Field(row, "Method")).ReturnType)
    End Function

    ''' <summary>The function's arguments, built from the data set's items.</summary>
    Public Function GetArguments(ByVal aFunctionId As String) As IFunctionArgument()
      Dim args As New List(Of IFunctionArgument)
      For Each id As String In Field(FindFunction(aFunctionId), "Args").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        args.Add(Items(id))
      Next
      Return args.ToArray()
    End Function

    ''' <summary>Runs a function of the data model: calls its method, or creates its control class, with the
    ''' arguments from the data set and this DTM as environment, under the function's action (its Action
    ''' column, e.g. DEV_UPLOAD for a post-read function) unless one is given. What the function writes
    ''' stays in the data set.</summary>
    Public Function InvokeFunction(ByVal aFunctionId As String, Optional ByVal aAction As TCurrentAction = TCurrentAction.NO_ACTION) As Object
      Dim row As DataRow = FindFunction(aFunctionId)
      If row Is Nothing Then Throw New ArgumentException("Unknown function " & aFunctionId)
      Dim t As Type = FunctionType(row)
      Dim args() As Object = {GetArguments(aFunctionId), CType(Me, IAppEnvironment)}
      If aAction = TCurrentAction.NO_ACTION AndAlso Field(row, "Action") <> "" Then aAction = CType([Enum].Parse(GetType(TCurrentAction), Field(row, "Action")), TCurrentAction)
      m_CurrentAction = aAction
      Try
        If Field(row, "Method") = "" Then Return Activator.CreateInstance(t, args)
        Return t.GetMethod(Field(row, "Method")).Invoke(Nothing, args)
      Catch ex As Reflection.TargetInvocationException
        Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        Throw
      Finally
        m_CurrentAction = TCurrentAction.NO_ACTION
      End Try
    End Function
#End Region

#Region " Frame side: device, lock, language "
    Public ReadOnly Property Device() As Global.Device.CPADevice
      Get
        Return m_Device
      End Get
    End Property

    ''' <summary>Goes online: connects the device stand-in, loaded from Device.xml beside the toolkit.</summary>
    Public Sub Connect()
      m_Device = New Global.Device.CPADevice(Path.Combine(Path.GetDirectoryName(New Uri(GetType(Global.Device.CPADevice).Assembly.CodeBase).LocalPath), "Device.xml"))
      m_Device.openConnection(TValidateType.vtNone)
      NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.ContextChanged)
    End Sub

    Public Sub Disconnect()
      If m_Device IsNot Nothing Then m_Device.closeConnection()
      m_Device = Nothing
      NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.ContextChanged)
    End Sub

    Public Sub SetForeignLock(ByVal aLocked As Boolean)
      m_ForeignLocked = aLocked
      NotifyObservers(If(aLocked, MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.GuiLock, MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.ForeignUnlock))
      NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.UpdateGUI)
    End Sub
    Private m_ForeignLocked As Boolean

    Public Property Language() As String = "en" Implements IAppEnvironment.Language

    Public Sub SetLanguage(ByVal aLcid As Integer)
      Language = Globalization.CultureInfo.GetCultureInfo(aLcid).TwoLetterISOLanguageName
      NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.LanguageChanged, aLcid)
    End Sub

    ''' <summary>Sends an event to every GUI observing this DTM's life cycle, except the one given.</summary>
    Public Sub NotifyObservers(ByVal aEvent As MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType, Optional ByVal aParameter As Object = Nothing, Optional ByVal aExcept As IGUIObserver = Nothing)
      For Each observer As MIDETRA.DTM.GUI.Interface.IGUIObserver In m_Observers(MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext.ebcFdt10LifeCycleLock).ToArray()
        If observer IsNot aExcept Then observer.GUIEvent(aEvent, aParameter)
      Next
    End Sub

    Public Sub SetCommunicationInProgress(ByVal aInProgress As Boolean)
      m_CommunicationInProgress = aInProgress
      NotifyObservers(MIDETRA.DTM.GUI.Interface.IGUIObserver.GuiManEventType.CommunicationInProgress, aInProgress)
    End Sub
    Private m_CommunicationInProgress As Boolean
#End Region

#Region " IGUIDataServer "
    Public ReadOnly Property Mirror() As IGUIMirror Implements IGUIDataServer.Mirror
      Get
        Return Me
      End Get
    End Property

    Public ReadOnly Property DataState() As IGUIDataState Implements IGUIDataServer.DataState
      Get
        Return Me
      End Get
    End Property

    Public ReadOnly Property Communicator() As IGUICommunicator Implements IGUIDataServer.Communicator
      Get
        Return Me
      End Get
    End Property

    ''' <summary>The device's diagnosis code, read from the device while online; 254 (not available) offline.</summary>
    Public ReadOnly Property DeviceState() As Integer Implements IGUIDataServer.DeviceState
      Get
        If m_Device Is Nothing Then Return 254
        Dim value As String = Nothing
        Dim code As Byte = m_Device.Read("DeviceState", value)
        If code <> Global.Device.CPADevice.RESPONSE_OK Then Throw New IOException("Device answered " & code)
        Return CInt(value)
      End Get
    End Property

    Public Function IsDeviceDataSource() As Boolean Implements IGUIDataServer.IsDeviceDataSource
      Return m_Device IsNot Nothing
    End Function

    Public Function RegisterGuiObserver(ByVal aContext As MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, ByVal aObserver As MIDETRA.DTM.GUI.Interface.IGUIObserver) As Boolean Implements IGUIDataServer.RegisterGuiObserver
      If Not m_Observers(aContext).Contains(aObserver) Then m_Observers(aContext).Add(aObserver)
      Return True
    End Function

    Public Sub DeregisterGuiObserver(ByVal aContext As MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, ByVal aObserver As MIDETRA.DTM.GUI.Interface.IGUIObserver) Implements IGUIDataServer.DeregisterGuiObserver
      m_Observers(aContext).Remove(aObserver)
    End Sub

    Public Function IsObserver(ByVal aContext As MIDETRA.DTM.GUI.Interface.IGUIObserver.eControlingContext, ByVal aObserver As MIDETRA.DTM.GUI.Interface.IGUIObserver) As Boolean
      Return m_Observers(aContext).Contains(aObserver)
    End Function

    Public Sub OnTerminateGUI(ByVal aDeviceDataSource As Boolean, ByVal aInvokeId As String) Implements IGUIDataServer.OnTerminateGUI
      m_Recorded.Remove(aInvokeId)
      RaiseEvent GuiTerminated(aInvokeId, aDeviceDataSource)
    End Sub

    Public Sub CloseActiveXControlRequest(ByVal aInvokeId As String) Implements IGUIDataServer.CloseActiveXControlRequest
      RaiseEvent CloseRequested(aInvokeId)
    End Sub

    Public Function OpenActiveXControlRequest(ByVal aFunctionId As String, ByVal aNodeId As String) As Boolean Implements IGUIDataServer.OpenActiveXControlRequest
      If FindFunction(aFunctionId) Is Nothing Then Return False
      RaiseEvent OpenRequested(aFunctionId, aNodeId)
      Return True
    End Function

    Public Sub SetDataSetModified(ByVal aFunctionId As String) Implements IGUIDataServer.SetDataSetModified
      InstanceDataSetState = InstanceDataSetStates.Modified
    End Sub

    ''' <summary>Saves the item values to DataSetPath (when the frame gave one) and marks the data set stored.</summary>
    Public Sub DoSaveRequest() Implements IGUIDataServer.DoSaveRequest
      If DataSetPath IsNot Nothing Then
        Dim table As New DataTable("ItemValue")
        table.Columns.Add("ID")
        table.Columns.Add("Value")
        For Each item As CDtmItem In Items.Values
          table.Rows.Add(item.ID, item.Value)
        Next
        table.WriteXml(DataSetPath)
      End If
      InstanceDataSetState = InstanceDataSetStates.Stored
    End Sub

    ''' <summary>Loads the item values the last DoSaveRequest saved to DataSetPath.</summary>
    Public Sub LoadDataSet()
      Dim ds As New DataSet
      ds.ReadXml(DataSetPath)
      For Each row As DataRow In ds.Tables("ItemValue").Rows
        If Items.ContainsKey(CStr(row("ID"))) Then Items(CStr(row("ID"))).Value = Field(row, "Value")
      Next
    End Sub

    Public ReadOnly Property IsRemote() As Boolean Implements IGUIDataServer.IsRemote

    Public Function GetLanguageText(ByVal aKey As String) As String Implements IGUIDataServer.GetLanguageText
      For Each row As DataRow In DataModel.Tables("Dictionary").Rows
        If Field(row, "Key") = aKey Then Return Field(row, "Text")
      Next
      Return aKey
    End Function
#End Region

#Region " IParameterSource "
    Public Function GetParameter(ByVal aId As String) As IFunctionArgument Implements IParameterSource.GetParameter
      Return If(Items.ContainsKey(aId), Items(aId), Nothing)
    End Function

    ''' <summary>The value table that the item's Table column names.</summary>
    Public Function GetValueTable(ByVal aId As String) As DataTable Implements IParameterSource.GetValueTable
      For Each row As DataRow In DataModel.Tables("Item").Rows
        If Field(row, "ID") = aId AndAlso Field(row, "Table") <> "" Then Return DataModel.Tables(Field(row, "Table"))
      Next
      Return Nothing
    End Function
#End Region

#Region " IGUIMirror "
    Public ReadOnly Property Environment() As IGUIAppEnvironment Implements IGUIMirror.Environment
      Get
        Return Me
      End Get
    End Property

    ''' <summary>Records the values of a GUI's function, so they can be restored; called when the GUI opens.</summary>
    Public Sub StartRecording(ByVal aInvokeId As String, ByVal aFunctionId As String)
      Dim values As New Dictionary(Of String, String)
      For Each arg As IFunctionArgument In GetArguments(aFunctionId)
        values(arg.ID) = arg.Value
      Next
      m_Recorded(aInvokeId) = New KeyValuePair(Of String, Dictionary(Of String, String))(aFunctionId, values)
    End Sub

    ''' <summary>The values as they are now become the recorded ones.</summary>
    Public Sub StopRecording(ByVal aInvokeId As String) Implements IGUIMirror.StopRecording
      If m_Recorded.ContainsKey(aInvokeId) Then StartRecording(aInvokeId, m_Recorded(aInvokeId).Key)
    End Sub

    Public Sub RestoreRecorded(ByVal aInvokeId As String) Implements IGUIMirror.RestoreRecorded
      If Not m_Recorded.ContainsKey(aInvokeId) Then Return
      For Each entry As KeyValuePair(Of String, String) In m_Recorded(aInvokeId).Value
        Items(entry.Key).Value = entry.Value
      Next
    End Sub

    Public Property UserRole() As UserRoleStates = UserRoleStates.Maintenance Implements IGUIMirror.UserRole
    Public Property UserLevel() As Integer = 2 Implements IGUIMirror.UserLevel

    Public Function GetRootGroupOfFunction(ByVal aFunctionId As String) As IGUINavigationNode Implements IGUIMirror.GetRootGroupOfFunction
      Dim modified As Boolean = False
      For Each recorded As KeyValuePair(Of String, Dictionary(Of String, String)) In m_Recorded.Values
        If recorded.Key <> aFunctionId Then Continue For
        For Each entry As KeyValuePair(Of String, String) In recorded.Value
          If Items(entry.Key).Value <> entry.Value Then modified = True
        Next
      Next
      Return New CNavigationNode(modified)
    End Function

    Private Class CNavigationNode
      Implements IGUINavigationNode
      Public Sub New(ByVal aModified As Boolean)
        IsModified = aModified
      End Sub
      Public ReadOnly Property IsModified() As Boolean Implements IGUINavigationNode.IsModified
    End Class
#End Region

#Region " IGUIDataState, IGUICommunicator "
    Public ReadOnly Property IsForeignLocked() As Boolean Implements IGUIDataState.IsForeignLocked
      Get
        Return m_ForeignLocked
      End Get
    End Property

    Public ReadOnly Property DataSourceState() As DataSourceStates Implements IGUIDataState.DataSourceState
      Get
        Return If(m_Device Is Nothing, DataSourceStates.OfflineFdtInstance, DataSourceStates.OnlineFdtInstance)
      End Get
    End Property

    Public Property InstanceDataSetState() As InstanceDataSetStates Implements IGUIDataState.InstanceDataSetState

    Public Property IsFdtCommunication() As Boolean = True Implements IGUICommunicator.IsFdtCommunication

    Public ReadOnly Property CommState() As ConnectionStates Implements IGUICommunicator.CommState
      Get
        Return If(m_Device Is Nothing, ConnectionStates.NotConnected, ConnectionStates.ConnectionEstablished)
      End Get
    End Property

    Public ReadOnly Property CommunicationInProgressState() As CommunicationInProgressStates Implements IGUICommunicator.CommunicationInProgressState
      Get
        Return If(m_CommunicationInProgress, CommunicationInProgressStates.CommunicationInProgress, CommunicationInProgressStates.CommunicationNotInProgress)
      End Get
    End Property
#End Region

#Region " IGUIAppEnvironment, IAppEnvironment "
    Public Sub LogErrorMessage(ByVal aMessage As String) Implements IGUIAppEnvironment.LogErrorMessage
      Tracer.ReportMessage(aMessage, ITracer.RTSeverity.Error)
    End Sub

    Public ReadOnly Property ApplicationPath() As String Implements IGUIAppEnvironment.ApplicationPath
      Get
        Return InstallPath
      End Get
    End Property

    Public Function DisplayMessage(ByVal aText As String, ByVal aCaption As String, ByVal aButtons As MessageBoxButtons, ByVal aIcon As MessageBoxIcon, ByVal aDefaultButton As MessageBoxDefaultButton, Optional ByVal aHelpFile As Object = Nothing, Optional ByVal aHelpKeyword As Object = Nothing) As DialogResult Implements IGUIAppEnvironment.DisplayMessage
      Return FrameDialog.Invoke(aText, If(aCaption, ""), aButtons, aIcon, aDefaultButton)
    End Function

    ''' <summary>The install folder, with a separator at the end.</summary>
    Public ReadOnly Property AppPath() As String Implements IAppEnvironment.AppPath
      Get
        Return InstallPath & Path.DirectorySeparatorChar
      End Get
    End Property

    Public ReadOnly Property CurrentAction() As TCurrentAction Implements IAppEnvironment.CurrentAction
      Get
        Return m_CurrentAction
      End Get
    End Property

    Public ReadOnly Property Communication() As Global.Device.CPADevice Implements IAppEnvironment.Communication
      Get
        Return m_Device
      End Get
    End Property

    Public Function ShowMessage(ByVal aText As String, ByVal aCaption As String, ByVal aButtons As MessageBoxButtons, ByVal aIcon As MessageBoxIcon, ByVal aDefaultButton As MessageBoxDefaultButton) As DialogResult Implements IAppEnvironment.ShowMessage
      Return FrameDialog.Invoke(aText, aCaption, aButtons, aIcon, aDefaultButton)
    End Function
#End Region
  End Class
End Namespace
