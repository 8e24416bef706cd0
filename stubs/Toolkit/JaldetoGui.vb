' Stand-in for the vendor DTM toolkit's panel library (JALDETO.GUI): the bases of a DTM's private
' panels, their translator and the style guide colours.
Imports System.IO
Imports MIDETRA.DTM.PrivateFunctions

Namespace JALDETO.GUI
  Public Class CStyleGuideColors
    Public Shared ReadOnly COLOR_BACKGROUND As Color = Color.White
    Public Shared ReadOnly COLOR_NAVIGATION As Color = Color.FromArgb(0, 84, 159)
    Public Shared ReadOnly COLOR_BACK_ORIENTATION As Color = Color.FromArgb(230, 236, 245)
  End Class

  ''' <summary>Looks texts up by key in dictionaries AppPath\XMLData\name.xml (Entry rows: Key, Text,
  ''' and optionally a column per language).</summary>
  Public Class CJaldetoPrivateGUITranslator
    Private ReadOnly m_Env As IAppEnvironment
    Private ReadOnly m_Tables As New List(Of DataTable)
    Private m_Language As String = ""

    Public Sub New(ByVal aEnv As IAppEnvironment, Optional ByVal aDictionary As String = Nothing, Optional ByVal aFlag As Boolean = False)
      m_Env = aEnv
      If aDictionary IsNot Nothing Then AddDictionaryFile(aDictionary)
    End Sub

    Public Sub AddDictionaryFile(ByVal aName As String)
      Dim file As String = Path.Combine(m_Env.AppPath, "XMLData", aName & ".xml")
      If Not IO.File.Exists(file) Then Return
      Dim ds As New DataSet
      ds.ReadXml(file)
      Dim table As DataTable = If(ds.Tables.Contains("Entry"), ds.Tables("Entry"), ds.Tables("Dictionary"))
      If table IsNot Nothing Then m_Tables.Add(table)
    End Sub

    Public Sub RunTranslation(ByVal aLanguage As String)
      m_Language = If(aLanguage, "")
    End Sub

    ''' <summary>The text of the key in the current language (English where it has none); the key itself when no dictionary has it.</summary>
    Public Function GetEntry(ByVal aKey As String) As String
      For Each table As DataTable In m_Tables
        For Each row As DataRow In table.Rows
          If Convert.ToString(row("Key")) <> aKey Then Continue For
          If table.Columns.Contains(m_Language) AndAlso Not row.IsNull(m_Language) Then Return CStr(row(m_Language))
          Return Convert.ToString(row("Text"))
        Next
      Next
      Return aKey
    End Function
  End Class

  ''' <summary>Base of a panel that only shows and edits its arguments.</summary>
  Public Class CJaldetoAuxPrivateGUI
    Inherits UserControl
    Implements IExternGUIControl

    Public Sub New()
    End Sub

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
      FunctionArguments = New List(Of IFunctionArgument)(a_args)
      AppEnvironment = a_env
      Translator = New CJaldetoPrivateGUITranslator(a_env)
    End Sub

    Public ReadOnly Property FunctionArguments() As List(Of IFunctionArgument)
    Public ReadOnly Property AppEnvironment() As IAppEnvironment
    Public ReadOnly Property Translator() As CJaldetoPrivateGUITranslator

    Public Event updateDataEvent(ByVal sender As Object, ByVal e As UpdateDataEventArgs) Implements IExternGUIControl.updateDataEvent
    Public Event UpdateDataToExternalControlFinished()

    Public Overridable Function Close() As Boolean Implements IExternGUIControl.Close
      Return True
    End Function

    Public Overridable Sub SetLanguage(ByVal a_lng As String) Implements IExternGUIControl.SetLanguage
      If Translator IsNot Nothing Then Translator.RunTranslation(a_lng)
    End Sub

    ''' <summary>Tells the host that the panel changed its arguments.</summary>
    Public Sub RaiseUpdateDataEvent()
      RaiseEvent updateDataEvent(Me, New UpdateDataEventArgs)
    End Sub

    Public Sub UpdateDataFromExternalControl(ByVal a_parameters() As IFunctionArgument, ByVal a_env As IAppEnvironment) Implements IExternGUIControl.UpdateDataFromExternalControl
      For i As Integer = 0 To Math.Min(a_parameters.Length, FunctionArguments.Count) - 1
        If a_parameters(i) IsNot FunctionArguments(i) Then a_parameters(i).Value = FunctionArguments(i).Value
      Next
    End Sub

    ''' <summary>Takes the host's values and then raises UpdateDataToExternalControlFinished.</summary>
    Public Sub UpdateDataToExternalControl(ByVal a_parameters() As IFunctionArgument, ByVal a_env As IAppEnvironment) Implements IExternGUIControl.UpdateDataToExternalControl
      For i As Integer = 0 To Math.Min(a_parameters.Length, FunctionArguments.Count) - 1
        If a_parameters(i) IsNot FunctionArguments(i) Then FunctionArguments(i).Value = a_parameters(i).Value
      Next
      RaiseEvent UpdateDataToExternalControlFinished()
    End Sub
  End Class

  ''' <summary>A failed transaction: the item and the DPV1 error (decode &amp;H80, then the device's error code).</summary>
  Public Class CCommunicationItemEventArgs
    Implements ICommunicationItemEventArgs
    Public Sub New(ByVal aItem As String, ByVal aResponseCode As Byte)
      Item = aItem
      ResponseCode = New Byte() {&H80, aResponseCode}
    End Sub
    Public ReadOnly Property Item() As String Implements ICommunicationItemEventArgs.Item
    Public ReadOnly Property ResponseCode() As Byte() Implements ICommunicationItemEventArgs.ResponseCode
  End Class

  ''' <summary>Base of a panel that reads and writes its arguments through the device connection. Each
  ''' read or write is answered about 20 ms later, on the panel's thread, by one CommTransactionsFinished or
  ''' CommTransactionsFinishedWithError.</summary>
  Public Class CJaldetoAuxPrivateGUIComm
    Inherits CJaldetoAuxPrivateGUI

    Public Sub New()
    End Sub

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
      MyBase.New(a_args, a_env)
    End Sub

    Private Const TRANSACTION_TIME_MS As Integer = 20
    Public Event CommTransactionsFinished()
    Public Event CommTransactionsFinishedWithError(ByVal a_args As ICommunicationItemEventArgs)

    ''' <summary>The device connection, Nothing while offline.</summary>
    Public ReadOnly Property ICommunication() As Device.CPADevice
      Get
        Return If(AppEnvironment Is Nothing, Nothing, AppEnvironment.Communication)
      End Get
    End Property

    Public Function ReadFromDevice(ByVal ParamArray a_args() As IFunctionArgument) As Boolean
      Return Transfer(a_args, False)
    End Function

    Public Function ReadFromDevice(ByVal a_args As IEnumerable(Of IFunctionArgument)) As Boolean
      Return Transfer(a_args.ToArray(), False)
    End Function

    Public Function WriteToDevice(ByVal ParamArray a_args() As IFunctionArgument) As Boolean
      Return Transfer(a_args, True)
    End Function

    Public Function WriteToDevice(ByVal a_args As IEnumerable(Of IFunctionArgument)) As Boolean
      Return Transfer(a_args.ToArray(), True)
    End Function

    Private Function Transfer(ByVal a_args() As IFunctionArgument, ByVal a_write As Boolean) As Boolean
      Dim device As Device.CPADevice = ICommunication
      Dim failed As ICommunicationItemEventArgs = Nothing
      For Each arg As IFunctionArgument In a_args
        If arg Is Nothing OrElse String.IsNullOrEmpty(arg.CommunicationItem) Then Continue For
        Dim code As Byte
        If device Is Nothing Then
          code = Global.Device.CPADevice.RESPONSE_NOT_CONNECTED
        ElseIf a_write Then
          code = device.Write(arg.CommunicationItem, arg.Value)
        Else
          Dim value As String = Nothing
          code = device.Read(arg.CommunicationItem, value)
          If code = Global.Device.CPADevice.RESPONSE_OK Then
            arg.Value = value
            arg.DataSource = TDataSource.e_DeviceFromIO
          End If
        End If
        If code <> Global.Device.CPADevice.RESPONSE_OK Then
          failed = New CCommunicationItemEventArgs(arg.CommunicationItem, code)
          Exit For
        End If
      Next
      ' The answer comes later, on the panel's thread, as a bus transaction would.
      Dim answer As New Timer With {.Interval = TRANSACTION_TIME_MS}
      AddHandler answer.Tick, Sub()
                                answer.Dispose()
                                If failed Is Nothing Then
                                  RaiseEvent CommTransactionsFinished()
                                Else
                                  RaiseEvent CommTransactionsFinishedWithError(failed)
                                End If
                              End Sub
      answer.Start()
      Return True
    End Function
  End Class
End Namespace
