Imports MIDETRA.DTM.GUI.Interface

''' <summary>
''' Which GUI events must always be queued, whatever thread they come from: properties updates, so
''' that repeated ones are merged in the queue.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CDtmGuiEvents
  Public Function ForcedAsyncRequired(ByVal aEvent As IGUIObserver.GuiManEventType) As Boolean
    Return aEvent = IGUIObserver.GuiManEventType.PropertiesUpdateRequested
  End Function
End Class
