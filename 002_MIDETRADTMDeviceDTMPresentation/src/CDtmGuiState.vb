Imports MIDETRA.DTM.GUI.Interface
Imports MIDETRA.DTM.GUI.Interface.Remoting

''' <summary>
''' The state of one DTM GUI: its control, whether it is initialized, online and holding the data lock.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CDtmGuiState
  Private ReadOnly m_ActiveXInterface As CDtmActiveXInterface

  Public Sub New(ByVal actX As CDtmActiveXInterface)
    m_ActiveXInterface = actX
  End Sub

  Public Property IsInitialized() As Boolean

  ''' <summary>True while the data lock of this GUI is held.</summary>
  Public Property IsDataLocked() As Boolean

  ''' <summary>Online when the control shows an established connection.</summary>
  Public ReadOnly Property IsOnline() As Boolean
    Get
      Return m_ActiveXInterface.ConnectionState = ConnectionStates.ConnectionEstablished
    End Get
  End Property

  Public ReadOnly Property GuiControl() As IGUIControl
    Get
      Return m_ActiveXInterface
    End Get
  End Property

  Public ReadOnly Property ActiveXInterface() As CDtmActiveXInterface
    Get
      Return m_ActiveXInterface
    End Get
  End Property

  ''' <summary>Takes the data lock; fails while another application holds the data.</summary>
  Public Function LockData(ByVal aDataState As IGUIDataState) As Boolean
    IsDataLocked = Not aDataState.IsForeignLocked
    Return IsDataLocked
  End Function

  Public Sub UnlockData(ByVal aDataState As IGUIDataState)
    IsDataLocked = False
  End Sub
End Class
