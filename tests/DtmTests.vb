Imports System.Threading
Imports Xunit
Imports DtmMainLib.DtmMain
Imports DtmMainLib.GUI

''' <summary>Starts the DTM and its GUI control as FrameHost does, on a thread with a message loop.</summary>
Public Class DtmTests
  Friend Shared Function NewDtm() As CDtmMainPrototypeProfibus
    Dim dtm As CDtmMainPrototypeProfibus = CType(CreateObject("pa45d601_1_00.CDtmMain"), CDtmMainPrototypeProfibus)
    dtm.FrameDialog = Function(text, caption, buttons, icon, defaultButton)
                        Throw New InvalidOperationException("unexpected message: " & text)
                      End Function
    Return dtm
  End Function

  <Fact>
  Public Sub J1_StartCreatesDtmAndOpensItsGuiControl()
    Dim dtm As CDtmMainPrototypeProfibus = NewDtm()
    Dim control As CJaldetoActiveXInterface = CType(CreateObject("pa45d601_1_00.CDtmGUIControl"), CJaldetoActiveXInterface)
    Assert.True(control.Init(dtm, "DTMPassword"))
    Assert.NotNull(control.FunctionControl)
    Assert.StartsWith("pa45d601_1_00, Version=", CStr(CallByName(control, "AssemblyName", CallType.Get)))
    Assert.True(control.CloseGUI())
  End Sub
End Class
