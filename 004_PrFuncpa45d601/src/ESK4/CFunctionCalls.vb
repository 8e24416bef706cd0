' Static callbacks, each taking an array of function arguments and the application environment.
' Some validate the device type, a system unit or a slot choice, and they report a failure through
' a translated message box. Others rewrite an argument in place or return formatted text. The
' post-edit hooks keep unit IDs inside ranges taken from the data-model dictionary. Arguments are
' read and written by position, so every callback depends on receiving them in its fixed order.
' PostEdit_CalType reads the dictionary through GetKeyValueList and clamps each unit with
' CheckUnitIDForValidRange. PostEdit_SetCalType prepares one argument and then calls it.
Imports MIDETRA.DTM.PrivateFunctions
Imports System.Windows.Forms

Namespace ESK4
Public Class CFunctionCalls

  ''' <summary>
  ''' Returns True only when the first argument equals the 16-character padded device-type text
  ''' exactly, trailing spaces included. Otherwise it shows the translated invalid-device message
  ''' and returns False.
  ''' </summary>
  Public Shared Function IsCorrectDeviceType(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    Dim Result As Boolean = False

    Result = a_args(0).Value = "ESK4-PA         "

    If Not Result Then
      GeneralUse.CUtils.FrameMessage(a_env, "$msg_InvalidDeviceType", "$cap_InvalidDeviceType", System.Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End If

    Return Result
  End Function

  ''' <summary>
  ''' The second argument is a VER_ID code that decides which system units are valid for the first
  ''' argument: the four flow versions accept 1 or 2, and the two level versions accept only 3. Any
  ''' other version code leaves Result False, so it is reported as invalid.
  ''' </summary>
  Public Shared Function IsCorrectCalCondSystemUnit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    Dim Result As Boolean = False

    Select Case a_args(1).IntValue
      Case CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode, CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode_SK, CLibTypes.VER_ID.ESK4_Flow_ManuSpec, CLibTypes.VER_ID.ESK4_Flow_ProfileSpec
        Result = (a_args(0).IntValue = 1) Or (a_args(0).IntValue = 2)
      Case CLibTypes.VER_ID.ESK4_Level_ManuSpec, CLibTypes.VER_ID.ESK4_Level_ProfileSpec
        Result = (a_args(0).IntValue = 3)

    End Select

    If Not Result Then
      GeneralUse.CUtils.FrameMessage(a_env, "$msg_InvalidCalCondSystemUnit", "$cap_InvalidCalCondSystemUnit", System.Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End If

    Return Result
  End Function

  ''' <summary>
  ''' Converts the first argument in place and always returns True. The factor is 25.4 when the
  ''' third argument is 1 and 25 otherwise. It multiplies when the target unit in the second
  ''' argument is mm and divides otherwise, so 4 with factor 25.4 becomes 101.6.
  ''' </summary>
  Public Shared Function ChangeNominalSizeUnit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    Dim Factor As Double
    If a_args(2).IntValue = 1 Then
      Factor = 25.4
    Else
      Factor = 25
    End If

    If a_args(1).IntValue = UNITS.Length.mm Then
      a_args(0).DoubleValue *= Factor
    Else
      a_args(0).DoubleValue /= Factor
    End If

    Return True
  End Function

  ''' <summary>
  ''' Builds a range text for the hysteresis. With one argument the upper bound is half of it, so 10
  ''' gives "0..5". With two arguments the bound is their difference, so 100 and 20 give "0..80",
  ''' and a difference of zero or less gives "0.0". Values are clamped to Single, and a decimal
  ''' comma from the current culture is turned into a dot.
  ''' </summary>
  Public Shared Function GetLFCHysteresis_Range(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As String
    If a_args.Length = 1 Then
      Return "0.." & GeneralUse.CUtils.AdjustDoubleToSingle(a_args(0).DoubleValue / 2).ToString.Replace(",", ".")
    Else
      Dim RangeDifference As Double = a_args(0).DoubleValue - a_args(1).DoubleValue
      If RangeDifference <= 0 Then
        Return "0.0"
      Else
        Return "0.." & GeneralUse.CUtils.AdjustDoubleToSingle(RangeDifference).ToString.Replace(",", ".")
      End If
    End If
  End Function

  ''' <summary>
  ''' Returns False, after showing the two-slots message, only when the first argument is &amp;H84
  ''' and the second is 3. All other combinations pass.
  ''' </summary>
  Public Shared Function PreEdit_CyclicSlot(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    Dim ci As Integer = a_args(1).IntValue

    If a_args(0).IntValue = &H84 Then
      If ci = 3 Then
        GeneralUse.CUtils.FrameMessage(a_env, "$msg_Only_2_SlotsAllowed", "$cap_ExceedLimit", System.Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Return False
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Turns the "key:value;key:value" text from GetValueList into a Hashtable keyed by the part
  ''' before the colon. Hashtable.Add throws on a repeated key, so each key must be unique in the
  ''' source table.
  ''' </summary>
  Private Shared Function GetKeyValueList(ByVal aTableName As String, ByVal aKeyColumnName As String, ByVal aValueColumnName As String, ByVal a_env As IAppEnvironment) As Hashtable
    Dim KeyValueTable As Hashtable
    Dim ValueList As String = GeneralUse.CUtils.GetValueList(aTableName, aKeyColumnName, aValueColumnName, a_env)
    Dim tableArray() As String = ValueList.Split(";")
    Dim colNameArray() As String

    KeyValueTable = New Hashtable
    For Index As Integer = 0 To tableArray.Length - 1
      colNameArray = tableArray(Index).Split(":")
      KeyValueTable.Add(colNameArray(0), colNameArray(1))
    Next

    Return KeyValueTable
  End Function

  ''' <summary>
  ''' Keeps currentUnitID when it lies inside one of the comma-separated entries. Each entry is
  ''' either a single ID or a start..end span, with both ends inclusive. Otherwise it falls back to
  ''' the first number of the first entry, so with "5,10..20" the ID 15 is kept and 7 becomes 5. A
  ''' null or empty range keeps the current ID, and so does a negative first number.
  ''' </summary>
  Private Shared Function CheckUnitIDForValidRange(ByVal aRange As String, ByVal currentUnitID As Long) As Long
    ' standard separateur for differnet ranges is a ","
    ' standard separator for start to end values in a range is "..":
    If (aRange Is Nothing) OrElse aRange.Equals(String.Empty) Then
      Return currentUnitID
    End If

    Dim rangeArray() As String = aRange.Split(",")
    Dim defaultUnitID As Long = -1
    Dim rangeStartStopArray() As String

    For rangeIndex As Integer = 0 To rangeArray.Length - 1
      rangeStartStopArray = Split(rangeArray(rangeIndex), "..")
      If rangeIndex = 0 Then defaultUnitID = CLng(rangeStartStopArray(0))
      Select Case rangeStartStopArray.Length
        Case 1
          If CLng(rangeStartStopArray(0)) = currentUnitID Then Return currentUnitID
        Case 2
          Dim startValue As Long = CLng(rangeStartStopArray(0))
          Dim endValue As Long = CLng(rangeStartStopArray(1))
          If (startValue <= currentUnitID) And (currentUnitID <= endValue) Then Return currentUnitID
      End Select

    Next

    If defaultUnitID >= 0 Then Return defaultUnitID

    Return currentUnitID
  End Function

  ''' <summary>
  ''' Argument 0 is the lookup key, arguments 1, 2 and 4 are the dictionary table and column names,
  ''' and arguments 3 and 5 hold unit IDs. In the row found for the key, the column named by
  ''' argument 2 gives the allowed range for argument 3. The column named by argument 4 is checked
  ''' against argument 5's ID, and the result goes to argument 5 and, in the last step, to argument
  ''' 6. An argument is written only when its range forces a new ID, and a key missing from the
  ''' table leaves every unit as it is.
  ''' </summary>
  Public Shared Function PostEdit_CalType(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    Dim LowerTableName As String = a_args(0).Value

    Dim UpperValueTableName As String = a_args(1).Value
    Dim UpTableLookupColumn As String = a_args(2).Value
    Dim UpperUnitID As Long = a_args(3).Value

    Dim LowerTableLookupColumnStr As String = a_args(4).Value
    Dim defaultLowerUnitID As Long = a_args(5).Value
    Dim secondLowerUnitID As Long = a_args(5).Value

    Dim upperTableLookupTable As Hashtable = GetKeyValueList(UpperValueTableName, "Value", UpTableLookupColumn, a_env)

    If upperTableLookupTable.Contains(LowerTableName) Then
      Dim newUnitID As Long = CheckUnitIDForValidRange(upperTableLookupTable(LowerTableName), UpperUnitID)
      If newUnitID <> UpperUnitID Then
        a_args(3).Value = newUnitID
      End If
    End If

    Dim lowerLUTable As Hashtable = GetKeyValueList(UpperValueTableName, "Value", LowerTableLookupColumnStr, a_env)

    If lowerLUTable.Contains(LowerTableName) Then
      Dim newUnitID As Long = CheckUnitIDForValidRange(lowerLUTable(LowerTableName), defaultLowerUnitID)
      If newUnitID <> defaultLowerUnitID Then
        a_args(5).Value = newUnitID
      End If
    End If

    If lowerLUTable.Contains(LowerTableName) Then
      Dim newUnitID As Long = CheckUnitIDForValidRange(lowerLUTable(LowerTableName), secondLowerUnitID)
      If newUnitID <> secondLowerUnitID Then
        a_args(6).Value = newUnitID
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Copies argument 6 into argument 0 before calling PostEdit_CalType, so the lookup uses that
  ''' value as its key. The order matters because PostEdit_CalType reads argument 0 first and may
  ''' overwrite argument 6. True is returned in every case.
  ''' </summary>
  Public Shared Function PostEdit_SetCalType(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
    a_args(0).Value = a_args(6).Value
    PostEdit_CalType(a_args, a_env)
    Return True
  End Function

  ''' <summary>
  ''' Applies a linear conversion with the gain in argument 2 and the offset in argument 3, then
  ''' formats the result with the C-style format text in argument 4. Fewer than five arguments raise
  ''' ArgumentNullException. For value 12, offset 4 and gain 2, mode 0 gives (12 - 4) / 2 = 4, and
  ''' mode 1 reverses it with 2 * 4 + 4 = 12. Any other mode formats the value unchanged. A gain of
  ''' zero in mode 0 yields an infinite or NaN Double rather than an exception.
  ''' </summary>
  Public Shared Function ConvertByLinearFunction(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As String
    If a_args.Length < 5 Then
      Throw New ArgumentNullException
    End If
    Dim TempVal As Double = a_args(1).DoubleValue

    ' dynamic = (measure - offset) / gain
    Select Case a_args(0).IntValue
      'editable HMI -> dynamic
      Case 0
        TempVal = (a_args(1).DoubleValue - a_args(3).DoubleValue) / a_args(2).DoubleValue
      Case 1
        ' dynamic = measurand * gain + offset = HMI->frommilliamps
        TempVal = a_args(2).DoubleValue * a_args(1).DoubleValue + a_args(3).DoubleValue
    End Select

    Return IXRIRIO.CommonTools2.CAnsiCFormatter.formatString(a_args(4).Value, New Object() {TempVal})
  End Function

  ''' <summary>
  ''' Only during a device upload, compares the VER_ID in argument 0 with the device's one in
  ''' argument 1. A mismatch shows a warning and returns False. Every other action returns True
  ''' without checking.
  ''' </summary>
  Public Shared Function PostRead_CalType(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean

    If a_env.CurrentAction = TCurrentAction.DEV_UPLOAD Then
      Dim currentUnitType As CLibTypes.VER_ID = a_args(0).IntValue
      Dim deviceCalType As CLibTypes.VER_ID = a_args(1).IntValue
      If currentUnitType <> deviceCalType Then
        GeneralUse.CUtils.FrameMessage(a_env, "$msg_WrongCalType", "$cap_Warning", System.Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Return False
      End If
    End If

    Return True
  End Function

End Class
End Namespace
