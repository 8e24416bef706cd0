' Stand-in for the vendor DTM toolkit's mediator pattern (MIDETRA.DTM.GUI.Pattern.Mediator): a GUI
' control mediates between itself and the GUI-less colleagues (CDtmGui) attached to it.
Namespace MIDETRA.DTM.GUI.Pattern.Mediator
  Public Class CGUIEventData
    Public Enum eResult
      ergOk
      ergFailed
    End Enum
    Public ReadOnly EventId As Integer
    Public Sub New(ByVal aEventId As Integer)
      EventId = aEventId
    End Sub
  End Class

  Public Interface IGUIMediator
    Sub AttachColleague(ByVal aColleague As CGUILessColleague)
    Sub DetachColleague(ByVal aColleague As CGUILessColleague)
  End Interface

  Public MustInherit Class CGUILessColleague
    Private m_Mediator As IGUIMediator

    ''' <summary>Setting the mediator attaches this colleague to it (and detaches it from the old one).</summary>
    Protected Property IGUIColleague_Mediator() As IGUIMediator
      Get
        Return m_Mediator
      End Get
      Set(ByVal value As IGUIMediator)
        If m_Mediator IsNot Nothing Then m_Mediator.DetachColleague(Me)
        m_Mediator = value
        If m_Mediator IsNot Nothing Then m_Mediator.AttachColleague(Me)
      End Set
    End Property

    Protected Overridable Function IGUIColleague_UpdateGUI(ByVal aEventData As CGUIEventData) As CGUIEventData.eResult
      Return CGUIEventData.eResult.ergOk
    End Function

    ''' <summary>Called by the mediator.</summary>
    Public Function UpdateColleague(ByVal aEventData As CGUIEventData) As CGUIEventData.eResult
      Return IGUIColleague_UpdateGUI(aEventData)
    End Function
  End Class
End Namespace
