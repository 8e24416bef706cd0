Imports MIDETRA.DTM.GUI.Interface

''' <summary>
''' Which GUI events must always be queued, whatever thread they come from.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CDtmGuiEvents
  Public Function ForcedAsyncRequired(ByVal aEvent As IGUIObserver.GuiManEventType) As Boolean
    Return False
  End Function
End Class
