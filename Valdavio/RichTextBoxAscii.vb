' Lets the user enter byte data as text: printable ASCII stands for itself, "//" for a slash and
' "/xHH" for a byte in hex. Each TextChanged runs ParseText, which scans the whole text with a
' small state machine, refills the DataCollection with the decoded bytes, and rewrites the content
' as RTF: valid escapes in green bold, rejected input in red bold, plain characters in black.
' Bytes added in code go the other way: NewDataAdded calls DataToText, which appends their text
' form, and that text is then parsed again. ParseText detaches DataToText while it adds bytes and
' detaches its TextChanged handler while it assigns Rtf, so neither step loops back into itself.
Option Explicit On
Option Strict On

<Serializable(), System.Drawing.ToolboxBitmap(GetType(Valdavio.RichTextBoxAscii), "Adwin16x16.bmp")> _
Public Class RichTextBoxAscii
    Inherits System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' myBold and myColor hold the last formatting written into the RTF, so GetBold and GetColor
    ''' emit control words only when the format changes.
    ''' </summary>
    Private myBold As Boolean
    Private myTextValid As Boolean
    Private myDatenbits As Integer
    Private myMaxZeichen As Integer
    Private myData As DataCollection
    Private myColor As System.Drawing.Color
    Private myCursorAnsEnde As Boolean

    Public Event TextValidChanged(ByVal sender As Object, ByVal e As TextValidChangedEventArgs)
    Public Event EnterPushed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    Public Sub New()
        MyBase.New()

        ' Defaults match the designer DefaultValue attributes on Databits and CursorToEnd.
        myDatenbits = 8
        myTextValid = False
        myCursorAnsEnde = False
        myData = New DataCollection
        AddHandler myData.NewDataAdded, AddressOf DataToText
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter is marked handled and reported through EnterPushed instead.
        e.Handled = (e.KeyCode = Windows.Forms.Keys.Enter)
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                RaiseEvent EnterPushed(Me, e)
        End Select
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Dim Value As Integer
            Value = Asc(e.KeyChar)
            ' Only typed characters 32 to 127 and Backspace are let through. Characters that Asc
            ' cannot convert are suppressed too. Pasted text does not pass this filter, so ParseText
            ' still checks codes.
            If (Value < 32 AndAlso Value <> 8) OrElse Value > 127 Then
                e.Handled = True
            End If
        Catch ex As Exception
            e.Handled = True
        End Try
    End Sub

    ''' <summary>
    ''' Turns bytes added in code back into the text syntax that ParseText reads. For example, bytes
    ''' 65, 47 and 10 become "A///x0A". Appending to Text raises TextChanged, so the new text is
    ''' parsed and colored again at once.
    ''' </summary>
    Private Sub DataToText(ByVal sender As Object, ByVal e As NewDataAddedEventArgs)
        Dim NewText As String = Nothing
        For i As Integer = 0 To e.NewData.Length - 1
            Select Case e.NewData(i)
                Case 47
                    NewText &= "//"
                ' 47 is excluded here because a single slash would start an escape.
                Case 32 To 46, 48 To 127
                    NewText &= Chr(CInt(e.NewData(i)))
                Case Else
                    NewText &= String.Format("/x{0}", ByteToHexString(e.NewData(i), 2))
            End Select
        Next
        Me.Text &= NewText
    End Sub

    ''' <summary>
    ''' Hex gives no leading zeros, so the result is padded to at least Digits characters, e.g. 10
    ''' becomes "A" and then "0A".
    ''' </summary>
    Private Function ByteToHexString(ByVal Value As Byte, ByVal Digits As Integer) As String
        If Digits < 2 Then Digits = 2
        Dim sTemp As String = Hex(Value)
        sTemp = sTemp.PadLeft(Digits, "0"c)
        Return sTemp
    End Function

    ''' <summary>
    ''' Re-parses the full text from scratch. status is the state: 0 means between tokens, 1 means
    ''' after "/", 2 means after "/x", 3 means on the second hex digit. When a token is complete,
    ''' ZeichenFertig is set and val selects its result: 0 is a plain character, 1 a character too
    ''' wide for Databits, 2 an escaped slash, 3 a malformed escape, 4 a valid hex byte.
    ''' hx_start_pos marks where the current escape began, so the whole escape can be copied or
    ''' colored as one piece.
    ''' </summary>
    Public Sub ParseText()
        Dim ZeichenFertig As Boolean
        Dim pos_saved As Integer
        Dim hx_start_pos As Integer
        Dim Ausdruck As String
        Dim Special As String = Nothing
        Dim CharIndex As Integer
        Dim val As Byte
        Dim ByteAnzahl As Integer
        Dim status As Integer

        pos_saved = Me.SelectionStart
        ' The RTF header sets color table entries 1 black, 2 green and 3 red, which GetColor
        ' refers to by index. The header already selects black and plain weight, matching the
        ' reset of myBold and myColor below.
        Ausdruck = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}}"
        Ausdruck &= "{\colortbl ;\red0\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;}"
        Ausdruck &= "\uc1\pard\cf1\f0\fs17 "

        myBold = False
        myColor = Color.Black
        ' Validity starts True and any error sets it False. If the text was already invalid,
        ' listeners can therefore see True and then False during one parse.
        SetTextValid(True)
        myData.Clear()

        ' Stops the Add calls below from feeding DataToText, which would append the bytes to the
        ' text again.
        RemoveHandler myData.NewDataAdded, AddressOf DataToText

        If Text.Length = 0 Then
            SetTextValid(False)
        Else
            For CharIndex = 0 To Text.Length - 1
                Select Case status
                    Case 0
                        If Text.Chars(CharIndex) = "/"c Then
                            ' A trailing lone "/" cannot form an escape, so it is closed at once
                            ' as malformed.
                            If CharIndex >= Text.Length - 1 Then
                                ZeichenFertig = True
                                val = 3
                                status = 0
                            Else
                                status = 1
                            End If
                            hx_start_pos = CharIndex
                        Else
                            ' Compared with 2^Databits, e.g. 256 for 8 bits or 128 for 7, so with
                            ' 7 bits "é" is shown in red.
                            If Asc(Text.Chars(CharIndex)) < CInt(2 ^ Databits) Then
                                val = 0
                                ZeichenFertig = True
                                status = 0
                            Else
                                val = 1
                                ZeichenFertig = True
                                status = 0
                            End If
                        End If
                    Case 1
                        Select Case Text.Chars(CharIndex)
                            Case "x"c, "X"c
                                If CharIndex >= Text.Length - 1 Then
                                    val = 3
                                    ZeichenFertig = True
                                    status = 0
                                Else
                                    status = 2
                                End If
                            Case "/"c
                                If Asc(Text.Chars(CharIndex)) < CInt(2 ^ Databits) Then
                                    val = 2
                                    ZeichenFertig = True
                                    status = 0
                                Else
                                    val = 3
                                    ZeichenFertig = True
                                    status = 0
                                End If
                            Case Else
                                val = 3
                                ZeichenFertig = True
                                status = 0
                        End Select
                    Case 2
                        ' If the text ends right after "/x", the escape is malformed.
                        If CharIndex >= Text.Length - 1 Then
                            val = 3
                            ZeichenFertig = True
                            status = 0
                        Else
                            status = 3
                        End If
                    Case 3
                        Try
                            ' Reads the two characters after "x", e.g. "41" in "/x41". With 7 data
                            ' bits, "/x80" (128) is rejected. A non-hex pair such as "4G" throws
                            ' and is treated as malformed.
                            If Integer.Parse(Text.Substring(CharIndex - 1, 2), Globalization.NumberStyles.AllowHexSpecifier) < CInt(2 ^ Databits) Then
                                val = 4
                            Else
                                val = 3
                            End If
                        Catch ex As Exception
                            val = 3
                        End Try
                        status = 0
                        ZeichenFertig = True
                End Select

                If ZeichenFertig = True Then
                    Select Case val
                        Case 0
                            Special &= GetColor(Color.Black)
                            Special &= GetBold(False)
                            Dim tmp As String = Text.Substring(CharIndex, 1)
                            ' Plain characters may be backslashes or braces, which must be escaped
                            ' to keep the RTF valid. Hex escapes in cases 2 and 4 contain only
                            ' "/", "x" and hex digits, so they are copied unescaped.
                            Special &= EscapeRtf(tmp)
                            myData.Add(CByte(Asc(tmp)))
                            ByteAnzahl += 1
                        Case 1
                            Special &= GetColor(Color.Red)
                            Special &= GetBold(True)
                            Special &= EscapeRtf(Text.Substring(CharIndex, 1))
                            SetTextValid(False)
                        Case 2
                            Special &= GetColor(Color.Green)
                            Special &= GetBold(True)
                            Special &= Text.Substring(hx_start_pos, 2)
                            myData.Add(CByte(Asc("/")))
                            ByteAnzahl += 1
                        Case 3
                            Special &= GetColor(Color.Red)
                            Special &= GetBold(True)
                            Special &= EscapeRtf(Text.Substring(hx_start_pos, CharIndex - hx_start_pos + 1))
                            SetTextValid(False)
                        Case 4
                            Special &= GetColor(Color.Green)
                            Special &= GetBold(True)
                            Special &= Text.Substring(hx_start_pos, CharIndex - hx_start_pos + 1)
                            ' The last two characters just appended to Special are the hex digits
                            ' of this escape, e.g. "41" from "/x41", giving byte 65.
                            Dim temp As Byte = Byte.Parse(Special.Substring(Special.Length - 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                            myData.Add(temp)
                            ByteAnzahl += 1
                    End Select
                    ZeichenFertig = False
                    ' A MaxCharacters of 0 means no limit. Once the limit is reached, parsing
                    ' stops, and the rest of the text is not written into the new RTF, so it
                    ' disappears from the box.
                    If myMaxZeichen > 0 AndAlso ByteAnzahl >= myMaxZeichen Then
                        Exit For
                    End If
                End If
            Next CharIndex
        End If

        myBold = False
        myColor = Color.Black

        ' Data holds bytes only when the whole text is valid, so after an invalid or empty parse
        ' All returns Nothing.
        If myTextValid = False Then
            myData.Clear()
        End If

        AddHandler myData.NewDataAdded, AddressOf DataToText

        Ausdruck &= Special
        Ausdruck &= "}"
        ' Assigning Rtf raises TextChanged, which would call ParseText again without end.
        RemoveHandler TextChanged, AddressOf ValdavioRichTextBoxAscii_TextChanged
        Rtf = Ausdruck
        AddHandler TextChanged, AddressOf ValdavioRichTextBoxAscii_TextChanged

        ' The caret goes either to the end, so new input stays in view, or back to its old offset,
        ' because replacing the RTF moves it.
        If myCursorAnsEnde = True Then
            SelectionStart = Text.Length
            ScrollToCaret()
        Else
            SelectionStart = pos_saved
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the weight is already right, so no redundant "\b" or "\b0" is written.
    ''' </summary>
    Private Function GetBold(ByVal TextBold As Boolean) As String
        Dim ret As String = Nothing

        If Me.myBold <> TextBold Then
            If TextBold Then
                ret = "\b "
            Else
                ret = "\b0 "
            End If
            Me.myBold = TextBold
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The indexes refer to the color table in ParseText's header. Colors other than black, red and
    ''' green produce no control word, but they are still recorded as current.
    ''' </summary>
    Private Function GetColor(ByVal TextColor As Color) As String
        Dim ret As String = Nothing

        If Me.myColor.ToArgb <> TextColor.ToArgb Then
            Select Case TextColor.ToArgb
                Case Drawing.Color.Black.ToArgb
                    ret = "\cf1 "
                Case Drawing.Color.Red.ToArgb
                    ret = "\cf3 "
                Case Drawing.Color.Green.ToArgb
                    ret = "\cf2 "
            End Select
            Me.myColor = TextColor
        End If

        Return ret
    End Function

    Private Function EscapeRtf(ByVal Value As String) As String
        Return Value.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    Private Sub ValdavioRichTextBoxAscii_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        ParseText()
    End Sub

    ''' <summary>
    ''' The event is raised only on a real change of state.
    ''' </summary>
    Private Sub SetTextValid(ByVal TextValid As Boolean)
        If myTextValid <> TextValid Then
            myTextValid = TextValid
            RaiseEvent TextValidChanged(Me, New TextValidChangedEventArgs(myTextValid))
        End If
    End Sub

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Number of bits on explicit input of an hexvalue.")> _
    <System.ComponentModel.Category("VALDAVIO")> _
    <System.ComponentModel.DefaultValue(8)> _
    Public Property Databits() As Integer
        Get
            Return myDatenbits
        End Get
        Set(ByVal Value As Integer)
            ' Only 5 to 8 bits are accepted, and any other value falls back to 8, so 2^Databits is
            ' at most 256 and decoded values fit a Byte.
            Select Case Value
                Case 5, 6, 7, 8
                    myDatenbits = Value
                Case Else
                    myDatenbits = 8
            End Select
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("TRUE if text syntax is ok.")> _
    <System.ComponentModel.Category("VALDAVIO")> _
    Public ReadOnly Property TextValid() As Boolean
        Get
            Return myTextValid
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Integer array that contains the text as ASCII values.")> _
    <System.ComponentModel.Category("VALDAVIO")> _
    Public Property Data() As DataCollection
        Get
            Return myData
        End Get
        Set(ByVal value As DataCollection)
            ' Moves the DataToText subscription to the new collection so that bytes added to it
            ' appear in the text. A Nothing collection is stored without a handler.
            If myData IsNot Nothing Then RemoveHandler myData.NewDataAdded, AddressOf DataToText
            myData = value
            If myData IsNot Nothing Then AddHandler myData.NewDataAdded, AddressOf DataToText
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Maximal number of permitted characters.")> _
    <System.ComponentModel.Category("VALDAVIO")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property MaxCharacters() As Integer
        Get
            Return myMaxZeichen
        End Get
        Set(ByVal Value As Integer)
            ' Negative values are stored as 0, which ParseText treats as no limit.
            If Value < 0 Then
                myMaxZeichen = 0
            Else
                myMaxZeichen = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Set the cursor behind last character.")> _
    <System.ComponentModel.Category("VALDAVIO")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property CursorToEnd() As Boolean
        Get
            Return myCursorAnsEnde
        End Get
        Set(ByVal Value As Boolean)
            myCursorAnsEnde = Value
        End Set
    End Property

    Public Class TextValidChangedEventArgs
        Inherits System.EventArgs
        Private myTextValid As Boolean

        Public Sub New(ByVal TextValid As Boolean)
            myTextValid = TextValid
        End Sub

        Public ReadOnly Property TextValid() As Boolean
            Get
                Return myTextValid
            End Get
        End Property
    End Class

    Public Class NewDataAddedEventArgs
        Inherits System.EventArgs
        Private myNewData() As Byte

        Public Sub New(ByVal NewData() As Byte)
            Me.myNewData = NewData
        End Sub

        Public ReadOnly Property NewData() As Byte()
            Get
                Return myNewData
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Grows a byte array and raises NewDataAdded with only the bytes just added, never the whole
    ''' buffer.
    ''' </summary>
    Public Class DataCollection
        Private myData() As Byte = Nothing

        Public Event NewDataAdded(ByVal sender As Object, ByVal e As NewDataAddedEventArgs)

        Public Sub Add(ByVal Value As Byte)
            Dim LastByte As Integer
            Dim NewByte(0) As Byte
            If Not IsNothing(myData) Then LastByte = myData.Length
            ' Grows the array by one, or creates it with one element when empty.
            ReDim Preserve myData(LastByte)
            myData(LastByte) = Value
            NewByte(0) = Value
            RaiseEvent NewDataAdded(Me, New NewDataAddedEventArgs(NewByte))
        End Sub

        Public Sub AddRange(ByVal Values() As Byte)
            Dim LastByte As Integer
            Dim Range As Integer
            If Not IsNothing(myData) Then LastByte = myData.Length
            If Not IsNothing(Values) Then Range = Values.Length
            ' With an empty buffer and an empty Values array, this gives a zero-length array
            ' rather than Nothing.
            ReDim Preserve myData(LastByte + Range - 1)
            Array.Copy(Values, 0, myData, LastByte, Range)
            RaiseEvent NewDataAdded(Me, New NewDataAddedEventArgs(Values))
        End Sub

        ''' <summary>
        ''' Clear raises no event, so the text of the owning control is left unchanged.
        ''' </summary>
        Public Sub Clear()
            myData = Nothing
        End Sub

        Public ReadOnly Property All() As Byte()
            Get
                Return myData
            End Get
        End Property

    End Class

End Class
