' Static handlers that the hosting DTM framework calls by name, each taking an array of
' IFunctionArgument plus the IAppEnvironment and reading or writing those arguments by fixed
' position. The return type sets the role: Boolean functions act as hooks and validators, String
' functions produce defaults or display text, and IExternGUIControl functions build dialog
' controls. The class has no fields, so nothing carries over between calls; every effect lands on
' the arguments passed in or on messages shown through the environment. The unit-related handlers
' collect references to selected arguments into a new array and pass it to
' CUnitConversion.DoUnitConversion, so the conversion writes straight into the caller's arguments.
' Because of that, some of them save values first and restore them afterwards.
Imports System.Reflection
Imports System.Windows.Forms
Imports JALDETO.Conversion

Namespace GeneralUse

'''<summary>
''' This class is package only for function calls
'''</summary>
Public Class CFunctionCalls

    ''' <summary>
    ''' Always returns True, so it never blocks validation. Its only effect is to load initial
    ''' values when argument 1 has data source 1 of TDataSource and holds 0.
    ''' </summary>
    Public Shared Function GlobalValidate(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                          ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        If a_args(1).DataSource = CType(1, MIDETRA.DTM.PrivateFunctions.TDataSource) AndAlso a_args(1).DoubleValue = 0 Then
            SetInitialValues(a_args, a_env)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Argument 0 gives the structure name suffix and is never overwritten. Each later argument
    ''' receives the value from the "InitialValue" column of the row whose "Item ID" is "&amp;"
    ''' followed by that argument's ID. Example: argument 0 holding "X" selects table "STRUCT_X"
    ''' from DTMDataModel.xml.
    ''' </summary>
    Friend Shared Sub SetInitialValues(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                       ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim m_table As IXRIRIO.TurboDataSet.CTurboDataTable
        m_table = CUtils.GetTable("DTMDataModel.xml", "STRUCT_" & a_args(0).Value, a_env)
        ' Starts at 1 so the structure-name argument keeps its value. With a single argument the
        ' loop body never runs.
        For Li As Integer = 1 To a_args.Length - 1
            a_args(Li).Value = CUtils.GetItem(m_table, "InitialValue", "Item ID", "&" & a_args(Li).ID)
        Next
    End Sub


    ''' <summary>
    ''' Returning False vetoes the write. Only bit &amp;H80 of argument 0 is tested: 129 (&amp;H81)
    ''' blocks, while 127 (&amp;H7F) lets the write through. PostRead_AccessRight tests the same bit
    ''' to decide whether to show its message.
    ''' </summary>
    Public Shared Function PreWrite_CheckProtection(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                     ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        If (a_args(0).IntValue And 128) <> 0 Then
            Return False
        End If
        Return True
    End Function

    Public Shared Function PostRead_AccessRight(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                     ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        'Fall local aktuell DTM oder Device die Protection aktiviert ist, eine Message anzeigen 
        If a_env.CurrentAction = MIDETRA.DTM.PrivateFunctions.TCurrentAction.DEV_UPLOAD Then
            ' The message appears only during a device upload and while bit &H80 is set; the
            ' result is True either way.
            If (a_args(0).IntValue And 128) <> 0 Then
                CUtils.FrameMessage(a_env, "$msg_WritingIsImpossible", "$cap_ParameterProtection", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Copies the value of argument 1 into argument 0 unchanged. Any further meaning of that value
    ''' depends on whoever reads argument 0.
    ''' </summary>
    Public Shared Function SetResetSupressFrameMessages(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                        ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        a_args(0).Value = a_args(1).Value
        Return True
    End Function

    ''' <summary>
    ''' A nonzero argument 0 puts argument 2 in front of argument 3; zero returns argument 3 alone.
    ''' Argument 1 is never read.
    ''' </summary>
    Public Shared Function Add_Text_AtStart(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        If a_args(0).IntValue Then
            Return a_args(2).Value & a_args(3).Value
        Else
            Return a_args(3).Value
        End If
    End Function

    ''' <summary>
    ''' Converts between the "0x"-prefixed form and the bare hex form, depending on argument 0.
    ''' Argument 1 is the text to convert, argument 2 is the fallback and supplies the default, and
    ''' argument 3 gives the expected digit count.
    ''' </summary>
    Public Shared Function RawAsHexString(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                          ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        'Variablendeklaration
        Dim l_RawString As String = ""
        Dim l_HexString As String
        Dim l_IntLen As Integer
        Dim l_InitValue As Boolean = False

        l_HexString = a_args(1).Value
        ' The expected prefixed length is two characters for "0x" plus the digit count. Example:
        ' argument 3 = 4, so "0x1A2B" (length 6) passes the length test and comes back as "1A2B".
        l_IntLen = "0x".Length + a_args(3).IntValue

        ' Nonzero selects the prefixed output. Empty input falls back to the default; anything
        ' else gets "0x" and is upper-cased.
        If a_args(0).IntValue Then
            'Bei Int = True den l_HexString für das Unterstrichen Anzeigen formatieren
            If l_HexString = "" Then
                l_InitValue = True
            Else
                l_RawString = "0x" & l_HexString.ToUpper
            End If
        ElseIf ((l_HexString.Length = l_IntLen) And (l_HexString.StartsWith("0x"))) AndAlso CUtils.IsValidHexString(l_HexString.Remove(0, 2)) Then
            'Bei Int = False aus Int "0x" lässt er "0x" weg und gibt den Rest der H-Zahl zurück
            l_RawString = (l_HexString.Remove(0, 2))
        Else
            ' Input that fails the length, prefix or hex check is not converted. Argument 2's
            ' value is returned as it stands, or its default when it is empty.
            If a_args(2).Value = "" Then
                l_InitValue = True
            Else
                l_RawString = a_args(2).Value
            End If
        End If

        ' Every fallback to the default, from either branch, ends up prefixed and upper-cased.
        ' Example: default "ab" gives "0xAB".
        If l_InitValue Then l_RawString = "0x" & a_args(2).DefaultValue.ToUpper()
        '
        'Rückgabe des errechneten l_RawStrings
        '
        Return l_RawString
    End Function

    ''' <summary>
    ''' Depending on whether argument 0 reaches 770, the Invisible flag is set on argument 1 or on
    ''' arguments 2 and 3, and cleared on the other side. And Not and Or leave all other flag bits
    ''' as they are.
    ''' </summary>
    Public Shared Function SetPresentationForDDReference(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                         ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        'die Presentation die von Present. buw., LocalPresent. und Redefaults. Ref.
        'auf Invisible zu fassen bzw. die Presentation von Present.für Invisible frei zu geben ist abhängig von der Firmware Versiom.
        'HEXSTR_IdentReference = FuncArg
        'HEXSTR_DDRedefaultsReference = FuncArg+1 
        'HEXSTR_DDLocalPresBufReference = FuncArg+2
        'HEXSTR_DDPresentationReference = FuncArg+3

        If a_args(0).IntValue >= 770 Then
            '3.1 oder heher
            '   Presentation frei geben
            a_args(1).TreeItemFlags = (a_args(1).TreeItemFlags And Not MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            '   Presentation auf Invisible fassen
            a_args(2).TreeItemFlags = (a_args(2).TreeItemFlags Or MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            a_args(3).TreeItemFlags = (a_args(3).TreeItemFlags Or MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
        Else
            '3.0 oder kleiner
            '   Presentation auf Invisible fassen
            a_args(1).TreeItemFlags = (a_args(1).TreeItemFlags Or MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            '   Presentation frei geben
            a_args(2).TreeItemFlags = (a_args(2).TreeItemFlags And Not MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            a_args(3).TreeItemFlags = (a_args(3).TreeItemFlags And Not MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)

        End If

        ' The split uses the threshold 770 and no other condition, so arguments 1 to 3 are all
        ' written on every call.
        Return True
    End Function

    ''' <summary>
    ''' A nonzero argument 0 formats argument 1 from its hex text; otherwise argument 2's text is
    ''' returned as it is.
    ''' </summary>
    Public Shared Function ConvertProfileRevision(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                  ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String

        'die verschienden Ausgabeformate für die Profile Revision:
        ' -- Int = False  --> 04.04
        ' -- Int = True   --> R4.4
        'Wobei das Ausgabeformat durch die Funktion CUtils.GetHexFromLong gesteuert wird

        Dim tmpString As String
        If a_args(0).IntValue Then
            Dim tmpHex As String
            ' The two-character splits below assume this call returns at least four characters. A
            ' shorter string makes Substring throw, and nothing here catches it.
            tmpHex = CUtils.GetHexFromLong(a_args(1).IntValue, 4, True)

            tmpString = tmpHex.Substring(0, 2)
            Dim rev_low As String = tmpHex.Substring(2, 2)

            'Haben wir eine führende "0"
            If tmpString.StartsWith("0") Then
                ' Only one leading zero is removed, and only from the high part. Example: hex text
                ' "0404" gives "4" and then "4.04"; "1203" gives "12.03".
                tmpString = tmpString.Remove(0, 1)
            End If

            tmpString &= "." & rev_low

        Else
            tmpString = a_args(2).Value
        End If
        Return tmpString

    End Function

    ''' <summary>
    ''' Argument 2 holds the hex text. A nonzero argument 0 turns it into a date string; zero
    ''' returns the text unchanged.
    ''' </summary>
    Public Shared Function ConvertJaldetoDate(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String

        'die verschienden Ausgabeformate für die Hard- und Softwarerevisionen
        ' -- Int = False  --> YYYY.MM.DD 
        ' -- Int = True   --> YYYY-MM-DD
        'Adresse Int hat nur zwei Ausgabeformate Hartcodiert

        Dim tmpString As String
        Dim a_Month As Integer
        Dim a_Year As Integer
        Dim a_Day As Integer
        Dim tmpHex As String = a_args(2).Value

        'FuncArg ist die Int Adresse
        If a_args(0).IntValue Then
            ' The byte at offset 2 is multiplied by 256 and the byte at offset 0 is added, so the
            ' year is stored low byte first. Month and day each take one byte, at offsets 4 and 6.
            a_Year = CUtils.HexToByte(tmpHex, 2) * 256 + CUtils.HexToByte(tmpHex, 0)
            a_Month = CUtils.HexToByte(tmpHex, 4)
            a_Day = CUtils.HexToByte(tmpHex, 6)

            ' A zero year, month or day yields an empty string instead of a partial date.
            If a_Year = 0 Or a_Month = 0 Or a_Day = 0 Then
                tmpString = ""
            Else
                ' No zero padding is applied, so month 3 and day 7 come out as "-3-7".
                tmpString = a_Year.ToString & "-" & a_Month.ToString & "-" & a_Day.ToString
            End If
        Else
            tmpString = tmpHex
        End If
        Return tmpString

    End Function

    ''' <summary>
    ''' Reads four bytes from argument 2's hex text when argument 0 is nonzero. The first three are
    ''' joined with dots, and the fourth becomes a trailing character.
    ''' </summary>
    Public Shared Function ConvertJaldetoVersion(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String

        'die verschienden Ausgabeformate für die Hard- und Softwarerevisionen
        ' -- Int = False  --> 1.2.26V 
        ' -- Int = True   --> 1.2.26V
        'Adresse Int hat nur ein Ausgabeformat, welches Hartcodiert ist

        Dim l_RevString As String
        Dim l_Version As Byte
        Dim tmpHex As String = a_args(2).Value

        'FuncArg ist die Int Adresse
        If a_args(0).IntValue Then
            Dim a_Revision As Byte
            Dim a_Day As Byte
            Dim a_Month As Byte

            a_Revision = CUtils.HexToByte(tmpHex, 0)
            a_Month = CUtils.HexToByte(tmpHex, 2)
            a_Day = CUtils.HexToByte(tmpHex, 4)
            l_RevString = a_Revision.ToString & "." & a_Month.ToString & "." & a_Day.ToString
            l_Version = CUtils.HexToByte(tmpHex, 6)

            ' The fourth byte is turned into a character with Chr, and zero means no suffix.
            ' Example: bytes 1, 2, 26 and 86 give "1.2.26V", since Chr(86) is "V".
            If l_Version <> 0 Then l_RevString &= Chr(l_Version)
        Else
            l_RevString = tmpHex
        End If
        Return l_RevString

    End Function
    ''' <summary>
    ''' Always returns True. It acts only when argument 1 is 0 and argument 2 is at most 2;
    ''' otherwise nothing is touched.
    ''' </summary>
    Public Shared Function PostRead_PA_SoftwareRevision(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                 ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Dim l_SWCode As Integer = 0
        Dim l_SWVersion As String

        l_SWVersion = a_args(0).Value
        If a_args(1).IntValue = 0 Then
            ' For security: Sometimes, Code does not work correctly at the first time after downloading the DTM. 
            ' So do a Rollback on Int, for information are reloaded. 
            If a_args(2).IntValue <= 2 Then
                Try
                    If Not IsNothing(l_SWVersion) Then
                        ' The guard is the length of the 14-character pattern. Shorter text skips
                        ' the trimming and is parsed from its start.
                        If l_SWVersion.Length >= "-.-.-P/ YYMMDD".Length Then
                            ' Drops the first seven characters, the length of "-.-.-P/". An
                            ' optional "PRE" that follows is then stripped, and spaces are
                            ' removed.
                            l_SWVersion = l_SWVersion.Remove(0, "-.-.-P/".Length)
                            If (l_SWVersion.ToUpper.StartsWith("PRE")) Then
                                l_SWVersion = l_SWVersion.Remove(0, "PRE".Length)
                            End If
                            l_SWVersion = l_SWVersion.Replace(" ", "")
                        End If
                        ' Only the first two hex characters of the trimmed text make up the code.
                        ' Any exception, for example from unparsable text, resets the code to 0 in
                        ' the Catch below.
                        l_SWCode = CUtils.HexToByte(l_SWVersion, 0)
                    End If
                Catch ex As Exception
                    l_SWCode = 0
                End Try

                'Es gibt eine Änderung des SoftwareCodeFormates ab dem Version 5, was noch nicht zurück
                'übersetzt werden kann. Da muss man die SWRev durch einfaches Lesen ermittelt werden, was in den Profilen 
                'A4.5, A4.11 (CPP0) und A9.5 (CPP^) straat findet.  
                If l_SWCode > 5 Then
                    'Bei Version 5 oder habeer ist es schwierig den neuen SW Code, dann übersetzt werden kann 
                    a_args(2).IntValue = 2
                Else
                    a_args(2).IntValue = 2

                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Always returns True. It acts only when argument 1 is 0, and then it may raise argument 2
    ''' based on the revision text in argument 0.
    ''' </summary>
    Public Shared Function PostRead_PROFI_SoftwareRevision(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                    ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Dim l_SWCode As Integer = 0
        Dim l_SWVersion As String

        l_SWVersion = a_args(0).Value
        If a_args(1).IntValue = 0 Then
            ' For security: Sometimes, Code does not work correctly at the first time after downloading the DTM. 
            ' So do a Rollback on Int, for information are reloaded. 
            Try
                If Not IsNothing(l_SWVersion) Then
                    ' Only 8-character text is parsed. Any other length, or a missing value,
                    ' leaves the code at 0, so argument 2 is left unchanged.
                    If l_SWVersion.Length = 8 Then
                        ' Combines the first three bytes, most significant first, and ignores the
                        ' fourth. Example: "03000107" gives &H30001.
                        l_SWCode = CUtils.HexToByte(l_SWVersion, 0) * 256 * 256 + _
                                    CUtils.HexToByte(l_SWVersion, 2) * 256 + _
                                    CUtils.HexToByte(l_SWVersion, 4) * 1
                    End If
                End If
            Catch ex As Exception
                l_SWCode = 0
            End Try

            ' &H30001 and above sets 4, exactly &H30000 sets 3, and anything lower (including a
            ' failed parse) leaves argument 2 as it was.
            If l_SWCode >= &H30001 Then
                a_args(2).IntValue = 4
            ElseIf l_SWCode >= &H30000 Then
                a_args(2).IntValue = 3
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies argument 0 into argument 1 only when it is nonzero. A zero edit leaves argument 1
    ''' with its previous value.
    ''' </summary>
    Public Shared Function PostEdit_InstrumentRevision(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                       ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        If a_args(0).IntValue Then
            a_args(1).IntValue = a_args(0).IntValue
        End If
        Return True
    End Function

    ''' <summary>
    ''' The reverse of the copy rule above: only a zero in argument 0 changes argument 1, forcing it
    ''' to 0 as well.
    ''' </summary>
    Public Shared Function PostEdit_GK_Selection(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                       ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        If a_args(0).IntValue = 0 Then 'Abfang von Doub auf 0
            a_args(1).IntValue = 0
        End If
        Return True
    End Function

    ''' <summary>
    ''' Shows a warning whenever the edited value differs from the item's default. The value itself
    ''' is kept, and True is returned.
    ''' </summary>
    Public Shared Function PostEdit_IdentNumberSelector(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                         ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        If (a_args(0).Value <> a_args(0).DefaultValue) Then
            CUtils.FrameMessage(a_env, "$msg_ChangingIdentNum", "$cap_Warning", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The two ESK3 mode variants share "131" and the two profile-specific variants share "0".
    ''' Every other version ID, including unknown ones, gets "1".
    ''' </summary>
    Public Shared Function GetDefault_IdentNumberSelector(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                          ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        Dim l_Default As String = ""

        Select Case (a_args(0).IntValue)
            Case CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode
                l_Default = "131"
            Case CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode_SK
                l_Default = "131"
            Case CLibTypes.VER_ID.ESK4_Level_ProfileSpec
                l_Default = "0"
            Case CLibTypes.VER_ID.ESK4_Flow_ProfileSpec
                l_Default = "0"
            Case Else
                l_Default = "1"
        End Select

        Return l_Default
    End Function

    ''' <summary>
    ''' The question is asked on every call, and its answer decides which unit and range go into the
    ''' block arguments from index FB_Start onward. Arguments 1 to 3 supply the minimum, the maximum
    ''' and the sensor unit.
    ''' </summary>
    Public Shared Function SetChannel_AI(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                         ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        'Anzage Dialog
        Dim Resp As Boolean = (CUtils.FrameMessage(a_env, "$msg_WouldYouLikeChannelUnit", _
                          "$cpt_SetDefault_FB", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                          MessageBoxDefaultButton.Button1) = DialogResult.Yes)

        Dim FB_Start As Integer

        ' All block positions below are offsets from index 4, so the argument array must reach at
        ' least index 20.
        FB_Start = 4
        'Paar lokale Variablen für die neue Initialisierung
        Dim MaxValue As Double = a_args(2).DoubleValue
        Dim MinValue As Double = a_args(1).DoubleValue

        'Beträge einsetzen
        a_args(FB_Start + 6).DoubleValue = MinValue
        ' These two are written before the answer is applied, so they keep the original sensor
        ' range even when the user picks percent.
        a_args(FB_Start + 5).DoubleValue = MaxValue

        'Upscalingdaten auf Default setzen
        'Einheiten immer setzen egal was auch die Auswahl des Users ist 
        a_args(FB_Start + 15).DoubleValue = 0
        ' The three arguments at offsets 14 to 16 are reset no matter how the user answered.
        a_args(FB_Start + 16).IntValue = 1
        a_args(FB_Start + 14).DoubleValue = 0

        Dim l_Unit As Integer

        ' Yes keeps the sensor unit from argument 3 and the original range. No switches to percent
        ' with range 0 to 100.
        If Resp Then  '1 sensoriliche Einheit - Werte bleiben
            l_Unit = a_args(3).IntValue
        Else '2 Norm wählen und Wert anpassen - Werte auf Norm einsetzen
            l_Unit = UNITS.Percent
            MaxValue = 100
            MinValue = 0
        End If

        a_args(FB_Start + 3).IntValue = l_Unit    '       Physical UNIT
        a_args(FB_Start + 4).IntValue = l_Unit    '       Input PU Index [USHORT]
        a_args(FB_Start + 7).DoubleValue = MaxValue    '   OVERFLOW---INPUT_DO_op [FLOAT]
        a_args(FB_Start + 10).DoubleValue = MaxValue    '   OUTOFSERVICE---INPUT_ER_op [FLOAT]
        a_args(FB_Start + 11).DoubleValue = MaxValue    '  MAINTREQUIRED---INPUT_ER_op [FLOAT]
        a_args(FB_Start + 8).DoubleValue = MinValue    '   UNDERFLOW---INPUT_UD_op   [FLOAT]
        a_args(FB_Start + 12).DoubleValue = MinValue    '  CHECKFUNCTION---INPUT_UD_op   [FLOAT]
        a_args(FB_Start + 13).DoubleValue = MinValue    '  NOCUNSTATUS---INPUT_UD_op   [FLOAT]
        ' The hysteresis is 0.5 % of the span. Example: range 0 to 100 gives 0.5, and range 20 to
        ' 220 gives 1.
        a_args(FB_Start + 9).DoubleValue = 0.005 * (MaxValue - MinValue)    'ALARM_HYS_op

        Return True

    End Function

    ''' <summary>
    ''' Answering No returns True before any argument is touched. Otherwise the limit and minimum
    ''' are converted, scaled and written to the output arguments at indices 14 to 20.
    ''' </summary>
    Public Shared Function SetChannel_TOT(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                      ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Dim MaximumValue_Lim As Double
        Dim OutVolUnitIndex As Integer
        Dim MinValue As Double

        'Anzage Dialog
        If CUtils.FrameMessage(a_env, "$msg_WouldYouLikeSetDefaultTOT", _
                          "$cpt_SetDefault_FB", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                          MessageBoxDefaultButton.Button1) = DialogResult.No Then Return True

        Dim l_Args(4) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        Dim Range_Ratio As Double

        ' The scale factor is 43800 times argument 6. Example: argument 6 = 1 gives 43800, so a
        ' converted limit of 2 becomes 87600.
        Range_Ratio = 43800 * a_args(6).DoubleValue 'output_unit_multiplier
        MaximumValue_Lim = a_args(2).DoubleValue 'Lim
        MinValue = a_args(3).DoubleValue       'Min
        OutVolUnitIndex = a_args(4).IntValue
        'setup for DoUnitConvert
        l_Args(0) = a_args(1) 'ausgabe_Unit
        l_Args(1) = a_args(10)
        l_Args(1).Value = a_args(4).DefaultValue 'OutVolUnit 
        l_Args(2) = a_args(4)
        l_Args(3) = a_args(2) 'ausgabe_Lim
        l_Args(4) = a_args(3) 'ausgabe_min 
        'do the conversion from 'l_Args(1)' to standard 'l_Args(0)' the unit 
        CUnitConversion.DoUnitConversion(l_Args, a_env)

        ' The converted results are read through l_Args. Because l_Args holds references to the
        ' same argument objects, this happens before the originals are restored.
        a_args(14).DoubleValue = l_Args(4).DoubleValue * Range_Ratio
        a_args(15).DoubleValue = a_args(14).DoubleValue 'OUTPUT_DPVT_LO
        a_args(17).DoubleValue = l_Args(3).DoubleValue * Range_Ratio
        a_args(16).DoubleValue = a_args(17).DoubleValue 'OUTPUT_DPVT_HI

        a_args(10).IntValue = a_args(5).IntValue
        a_args(11).IntValue = a_args(5).IntValue

        a_args(12).DoubleValue = 0
        a_args(13).DoubleValue = 0

        'flags
        a_args(18).IntValue = 0
        a_args(19).IntValue = 0
        a_args(20).IntValue = 0

        ' Restores the limit, minimum and unit index saved at the start, undoing whatever the
        ' conversion wrote into arguments 2, 3 and 4.
        a_args(2).DoubleValue = MaximumValue_Lim
        a_args(3).DoubleValue = MinValue
        a_args(4).IntValue = OutVolUnitIndex
        Return True
    End Function

    Public Shared Function SetVisibilityFailSafe(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                 ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        'setzt die Items entweder invisible oder auf visible
        For Li As Integer = 1 To a_args.Length - 1
            ' A zero in argument 0 sets the Invisible flag on every other argument; any other value
            ' clears it.
            If a_args(0).IntValue = 0 Then
                a_args(Li).TreeItemFlags = (a_args(Li).TreeItemFlags Or MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            Else
                a_args(Li).TreeItemFlags = (a_args(Li).TreeItemFlags And Not MIDETRA.DTM.PrivateFunctions.TTreeItemFlags.Invisible)
            End If
        Next
        ' Argument 0 itself is never changed, since the loop starts at 1.
        Return True
    End Function

    ''' <summary>
    ''' Builds the argument list for one unit conversion: arguments 1 to 3 come first, then the
    ''' channel arguments, then the scale pair of every analog-input block whose channel equals
    ''' argument 0.
    ''' </summary>
    Public Shared Function UpdateChannelUnit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                         ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Dim l_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        Dim i As Integer
        Dim l_channelCounter As Integer = a_args(4).IntValue
        ' The function-block area starts right after the channel arguments. Example: argument 4 =
        ' 2 copies arguments 5 and 6, so the blocks start at index 7.
        Dim l_FB As Integer = 5 + l_channelCounter
        Try
            ReDim l_args(2)
            For i = 0 To 2
                l_args(i) = a_args(i + 1)
            Next
            ' A channel count of 0 skips the extra slots. The list then holds only arguments 1 to
            ' 3 plus any matching scale pairs.
            If l_channelCounter Then
                ReDim Preserve l_args(l_args.Length + l_channelCounter - 1)
                For i = 3 To (3 + l_channelCounter) - 1
                    l_args(i) = a_args(i + 2)
                Next
            End If


            ' The blocks after the channel arguments have two lengths. An analog input block (first
            ' value 0) spans 17 arguments and its channel is checked against argument 0; any other
            ' block is a totalizer and spans 14. An index past the end throws, the Catch reports it
            ' and no conversion is done.
            Do While l_FB < a_args.Length
                If a_args(l_FB).IntValue = CLibTypes.FB_TYPE.AnalogInput Then
                    If a_args(l_FB + CLibTypes.AI_INFO.Channel).IntValue = a_args(0).IntValue Then
                        ReDim Preserve l_args(l_args.Length + 1)
                        ' Each matching block adds two slots: its lower input scale value first,
                        ' then the upper one.
                        l_args(l_args.Length - 2) = a_args(l_FB + CLibTypes.AI_INFO.InputScaleLowerValue)
                        l_args(l_args.Length - 1) = a_args(l_FB + CLibTypes.AI_INFO.InputScaleUpperValue)
                    End If
                    l_FB = l_FB + CLibTypes.AI_INFO_Length
                Else
                    l_FB = l_FB + CLibTypes.TOT_INFO_Length
                End If
            Loop
            ' Runs even when no block matched, with just the fixed and channel entries. Exceptions
            ' from this call are caught as well.
            CUnitConversion.DoUnitConversion(l_args, a_env)

        Catch ex As Exception
            ' Errors are only reported, and the function still returns True, so the caller cannot
            ' detect a failed conversion.
            CUtils.ShowException(MethodBase.GetCurrentMethod(), ex, a_env)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Argument 1 chooses between two layouts. When it is 0, the user is asked to confirm and an
    ''' 8-item structure from index 8 is converted; otherwise a 6-item structure from index 6 is
    ''' converted without asking. Arguments 0, 4 and 5 always lead the list.
    ''' </summary>
    Public Shared Function UpdateFBUnit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                        ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Dim localOutputPU As Integer = 1
        Dim l_restoreHyst As Boolean = False
        Dim l_messageHyst As Boolean = False
        Dim l_hyst As Double
        Dim FunctionArguments() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        Dim l_structLen As Integer
        Dim l_loopStart As Integer
        Try
            ReDim FunctionArguments(2)
            FunctionArguments(0) = a_args(0)
            Dim In_PU As Integer
            Dim Out_PU As Integer
            If a_args(localOutputPU).IntValue = 0 Then                              'Output PU Change flag checking
                'Ask the User "Would you like to update the Input and Output Units?"
                If CUtils.FrameMessage(a_env, "$msg_WouldYouLikeUpdateUnits", _
                                       "$cpt_WouldYouLikeUpdateUnits", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    Return True     'User not want to continue confirmation
                End If

                ' Input and output unit codes are read from arguments 4 and 5, and they decide
                ' below whether the hysteresis in argument 10 is kept.
                In_PU = a_args(localOutputPU + 3).IntValue
                Out_PU = a_args(localOutputPU + 4).IntValue
                'Hysteresis restore LOGIC
                If In_PU < 1004 And Out_PU < 1004 Then
                    ' With both codes below 1004, the hysteresis in argument 10 is saved so it can
                    ' be written back after the conversion. If either code is above 1001, the user
                    ' is also told it was not changed. Example: codes 1002 and 1000 restore the
                    ' value and show the message.
                    l_restoreHyst = True
                    l_hyst = a_args(localOutputPU + 9).DoubleValue
                    l_messageHyst = (In_PU > 1001 Or Out_PU > 1001)
                End If
                'Hysteresis restore LOGIC


                FunctionArguments(1) = a_args(localOutputPU + 3)
                FunctionArguments(2) = a_args(localOutputPU + 4)
                'Get to structure start
                l_loopStart = localOutputPU + 7
                l_structLen = 8
            Else
                FunctionArguments(1) = a_args(localOutputPU + 3)
                FunctionArguments(2) = a_args(localOutputPU + 4)
                'Potentiell user selectable FB items and their value.
                'Get to structure start
                l_loopStart = localOutputPU + 5
                l_structLen = 6
            End If

            'Load selectable FB items and their value to the argument array   
            ReDim Preserve FunctionArguments(FunctionArguments.Length + l_structLen - 1)

            ' Places the structure items after the three leading entries, at indices 3 to
            ' l_structLen + 2.
            For l_loopCounter As Integer = 0 To l_structLen - 1
                FunctionArguments(l_loopCounter + 3) = a_args(l_loopCounter + l_loopStart)
            Next

            'And now do the expected conversions
            CUnitConversion.DoUnitConversion(FunctionArguments, a_env)

            ' Runs after the conversion, so a hysteresis the conversion changed is put back to its
            ' saved value.
            If l_restoreHyst Then
                a_args(localOutputPU + 9).DoubleValue = l_hyst
                If l_messageHyst Then
                    CUtils.FrameMessage(a_env, "$msg_HysteresisNotModified", _
                                        "$cpt_ConversionImpossible", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As Exception
            ' Exceptions are shown to the user and the function still returns True.
            CUtils.ShowException(MethodBase.GetCurrentMethod(), ex, a_env)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' For a percent unit in argument 4, a zero in argument 0 gives "0.0" and any other value gives
    ''' "100.0". Otherwise the default is taken from argument 7 (zero) or argument 6 (nonzero).
    ''' </summary>
    Public Shared Function GetDefault_OutScale_AI(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                  ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        If (a_args(4).IntValue = UNITS.Percent) Then
            If a_args(0).IntValue = 0 Then
                Return "0.0"
            Else
                Return "100.0"
            End If
        End If

        If a_args(0).IntValue = 0 Then
            Return a_args(7).Value
        Else
            Return a_args(6).Value
        End If
    End Function

    Public Shared Function GetDefault_AlarmHys_AI(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                                  ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        Dim l_value As Double
        ' Treats argument 0 as a percentage of the span from argument 9 to argument 8. Example:
        ' 0.5 with a span of 0 to 200 gives 1.
        l_value = a_args(0).DoubleValue / (100)
        l_value *= (a_args(8).DoubleValue - a_args(9).DoubleValue)

        'Absolutwert abrunden, dann den Wert von Double in den von Single ändern
        Return CUtils.AdjustDoubleToSingle(Math.Abs(l_value)).ToString()
    End Function

    Public Shared Function GetLinkedValue(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        Return a_args(0).Value
    End Function

    ''' <summary>
    ''' Signed percentage of the span from argument 1 to argument 2. Example: 10 with range 0 to 50
    ''' gives 5, and with range 50 to 0 it gives -5.
    ''' </summary>
    Public Shared Function GetValue_FromRange(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String

        Dim tmpValue As Double

        tmpValue = a_args(0).DoubleValue / (100)
        tmpValue *= (a_args(2).DoubleValue - a_args(1).DoubleValue)
        Return CUtils.AdjustDoubleToSingle(tmpValue).ToString()
    End Function

    ''' <summary>
    ''' Same calculation as GetValue_FromRange, but the absolute value is taken, so a reversed range
    ''' still gives a positive result.
    ''' </summary>
    Public Shared Function GetAbsValue_FromRange(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                           ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String

        Dim tmpValue As Double

        tmpValue = a_args(0).DoubleValue / (100)
        tmpValue *= (a_args(2).DoubleValue - a_args(1).DoubleValue)
        Return CUtils.AdjustDoubleToSingle(Math.Abs(tmpValue)).ToString()
    End Function

    ''' <summary>
    ''' Runs two conversions in a row over one shared reference array, with a scaling step between
    ''' them. Argument 1 carries the value through both and is reset to its original afterwards.
    ''' </summary>
    Public Shared Function GetDefault_Lim_TOT(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                              ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        Dim Ausgabe_Lim As Double
        'local variable
        Dim l_args(3) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        Ausgabe_Lim = 43800

        'Speichern der Originalwerte
        Dim OrigOutputValue As Double = a_args(1).DoubleValue
        ' These two values are saved because both conversions and the scaling write into arguments
        ' 1 and 2 through l_args.
        Dim OrigOutputUnit As Integer = a_args(2).IntValue

        'setup for DoUnitConvert
        l_args(0) = a_args(0) 'pv_unit standard
        l_args(1) = a_args(3) 'OutputUnit
        l_args(2) = a_args(2) 'OutputValue
        l_args(3) = a_args(1) 'OutputUnit
        'do the conversion from 'l_args(1)' to standard 'l_args(0)' the unit 
        CUnitConversion.DoUnitConversion(l_args, a_env)
        ' Between the conversions, the value is multiplied by argument 6 times 43800. Example:
        ' argument 6 = 1 and a converted value of 2 gives 87600.
        l_args(3).DoubleValue = l_args(3).DoubleValue * (a_args(6).DoubleValue * Ausgabe_Lim)
        'setup for DoUnitConvert
        l_args(1) = a_args(4) 'RateUnit
        ' Only slots 1 and 2 are replaced. Slots 0 and 3 still refer to arguments 0 and 1, so the
        ' second conversion continues from the scaled value.
        l_args(2) = a_args(5) 'NewOutputValue
        'do the conversion from 'l_args(3)' to 'l_args(2)' the unit 
        CUnitConversion.DoUnitConversion(l_args, a_env)

        Ausgabe_Lim = CUtils.AdjustDoubleToSingle(l_args(3).DoubleValue)

        'Wiederherstellen der Originalwerte
        a_args(1).DoubleValue = OrigOutputValue
        a_args(2).IntValue = OrigOutputUnit

        Return Ausgabe_Lim.ToString()


    End Function

    Public Shared Function GetBMCP(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                   ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                   As Boolean
        Dim l_BMCP As New ICS.DTM.Comm_PB.BMCP.CSlaveBMCP(True)
        Dim l_string As String

        l_string = l_BMCP.Std_Sl_Flag
        l_string = l_BMCP.Std_Max_Diag_Data_Len
        l_string = l_BMCP.Prm_Ident_Number

        l_string = l_BMCP.GetBMCP()
        Return True
    End Function

    ''' <summary>
    ''' Builds the default parameter string from a base set of fields, then overrides some of them
    ''' by the version ID in argument 0. Unlisted IDs and ESK4_Flow_ManuSpec keep the base values.
    ''' </summary>
    Public Shared Function GetDefault_BMCP(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                           ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) As String
        Dim l_BMCP As New ICS.DTM.Comm_PB.BMCP.CSlaveBMCP(True)
        Dim l_ret As String
        With l_BMCP
            .Std_Sl_Flag = "2C"
            .Std_Slave_Type = "00"
            .Std_Max_Diag_Data_Len = "14"
            .Std_Max_Alarm_Len = "00"
            .Std_Max_Channel_Data_Len = "13"
            .Std_Diag_Update_Delay = "00"
            .Std_Alarm_Mode = "00"
            .Std_Add_Sl_Flag = "00"
            .Std_C1_Timeout = "0190"
            .Prm_Station_Status = "00"
            .Prm_WD_Fact_1 = "64"
            .Prm_WD_Fact_2 = "0A"
            .Prm_Min_Tsdr = "0B"
            .Prm_Ident_Number = "4531"
            .Prm_Group_Ident = "00"
            .Prm_DPV1_Status_1 = "C0"
            .Prm_DPV1_Status_2 = "00"
            .Prm_DPV1_Status_3 = "00"
            .Cfg_Data = "944284858142848581"
            Select Case a_args(0).IntValue
                Case CLibTypes.VER_ID.ESK4_Flow_ManuSpec
                    'Do nothing
                Case CLibTypes.VER_ID.ESK4_Flow_ProfileSpec
                    .Cfg_Data = "94418485"
                    .Std_Max_Diag_Data_Len = "14"
                    .Std_Max_Channel_Data_Len = "0C"
                    .Prm_Ident_Number = "9740"
                Case CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode
                    .Cfg_Data = "94418485418485"
                    .Std_Max_Diag_Data_Len = "14"
                    .Std_Max_Channel_Data_Len = "13"
                    .Prm_Ident_Number = "F401"
                Case CLibTypes.VER_ID.ESK4_Flow_ESK3_Mode_SK
                    .Cfg_Data = "94418485418485"
                    .Std_Max_Diag_Data_Len = "14"
                    .Std_Max_Channel_Data_Len = "13"
                    .Prm_Ident_Number = "F201"
                ' This case writes the same values as the base set above, so its result matches
                ' the manufacturer-specific flow case.
                Case CLibTypes.VER_ID.ESK4_Level_ManuSpec
                    .Cfg_Data = "944284858142848581"
                    .Std_Max_Diag_Data_Len = "14"
                    .Std_Max_Channel_Data_Len = "13"
                    .Prm_Ident_Number = "4531"
                Case CLibTypes.VER_ID.ESK4_Level_ProfileSpec
                    .Cfg_Data = "94"
                    .Std_Max_Diag_Data_Len = "14"
                    .Std_Max_Channel_Data_Len = "05"
                    .Prm_Ident_Number = "9700"
            End Select

            l_ret = .GetBMCP()
        End With
        Return l_ret
    End Function

    ''' <summary>
    ''' Parses the parameter string in argument 1 and rewrites it so that only the first eight
    ''' characters of the user parameter data remain, followed by "01" or "00" depending on argument
    ''' 0.
    ''' </summary>
    Public Shared Function SetStatusMode(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                         ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                         As Boolean


        Try
            Dim l_BMCP As New ICS.DTM.Comm_PB.BMCP.CSlaveBMCP(True)

            l_BMCP.SetBMCP(a_args(1).Value)
            ' Shorter user data leaves argument 1 unchanged. Longer data is cut to eight
            ' characters before the suffix is added, so anything past the tenth character is lost.
            If l_BMCP.Prm_User_Prm_Data.Length >= 8 Then
                If a_args(0).IntValue Then
                    l_BMCP.Prm_User_Prm_Data = l_BMCP.Prm_User_Prm_Data.Substring(0, 8) & "01"
                Else
                    l_BMCP.Prm_User_Prm_Data = l_BMCP.Prm_User_Prm_Data.Substring(0, 8) & "00"
                End If
                a_args(1).Value = l_BMCP.GetBMCP()
            End If
            Return True

        Catch ex As Exception
            Dim WindowCaption As String = "Exception occured in " & MethodInfo.GetCurrentMethod.ReflectedType.ToString() & "." & MethodInfo.GetCurrentMethod.Name
            Dim ExceptionText As String = "Exception occured in " & vbCrLf & _
                "Assembly: " & Assembly.GetExecutingAssembly().ToString() & vbCrLf & _
                "Function: " & MethodInfo.GetCurrentMethod.ReflectedType.ToString() & "." & MethodInfo.GetCurrentMethod.Name & vbCrLf & _
                "Exception Source: " & ex.Source & vbCrLf & _
                "Exception Message: " & ex.Message
            a_env.ShowMessage(ExceptionText, WindowCaption, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Unlike the other handlers, which report errors and still return True, this one
            ' returns False after showing the exception details.
            Return False
        End Try
    End Function
#Region "Dialog"
    ''' <summary>
    ''' Every function in this region only creates a dialog control from the same arguments and
    ''' environment and hands it to the caller. The control is responsible for its own contents and
    ''' lifetime.
    ''' </summary>
    Public Shared Function SetDTMPassword(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                   ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                   As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CDTMPassword(a_args, a_env)
    End Function

    Public Shared Function DoSimulation_PB(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                               ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                               As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CSimulation_PB(a_args, a_env)
    End Function

    Public Shared Function DoSimulation_TB(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                     ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                     As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CSimulation_TB(a_args, a_env)
    End Function

    Public Shared Function DoSimulation_AI(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                     ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                     As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CSimulation_AI(a_args, a_env)
    End Function
    Public Shared Function DoSimulation_TOT(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                               ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                               As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CSimulation_TOT(a_args, a_env)
    End Function

    Public Shared Function ViewDiagnosis(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                          ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                          As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CDiagnosis_2(a_args, a_env)
    End Function

    Public Shared Function ViewDetailedDiagnosis(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                     ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                     As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CDetailedDiagnosis(a_args, a_env)
    End Function

    Public Shared Function ViewMeasurement_2(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                          ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                          As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        Return New CProfibusMeasurement(a_args, a_env)
    End Function
    Public Shared Function ViewInternalDiagnosisHistory(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                              ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                              As MIDETRA.DTM.PrivateFunctions.IExternGUIControl
        Return New CInternalDiagnosisHistory(a_args, a_env)
    End Function


    Public Shared Function ViewGDC_LongStatus(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                              ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                              As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        Return New CDiagLongStatusGDC(a_args, a_env)
    End Function


    Public Shared Function ViewIdentAndMaintenance(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                               ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                               As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        Return New CIdentAndMaintenance(a_args, a_env)
    End Function

    Public Shared Function ParameterProtection(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                            As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        Return New CParameterProtection(a_args, a_env)
    End Function

    Public Shared Function ViewAlarms(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                      ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                      As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        Return New CAlarms_2(a_args, a_env)

    End Function
    Public Shared Function ViewBMCP(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                                    ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment) _
                                    As MIDETRA.DTM.PrivateFunctions.IExternGUIControl

        ' Displays the parameter string that GetDefault_BMCP and SetStatusMode build and edit.
        Return New CShowBMCP(a_args, a_env)
    End Function
#End Region
End Class
End Namespace
