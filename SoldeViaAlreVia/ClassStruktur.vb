' Keeps a case-insensitive symbol table of Functions, Subs, Dims and #Defines for a source editor,
' and turns it into declaration text, completion lists, parameter hints, list-view rows and
' library info output. Entries are ClassStrukturEintrag objects stored in HT under their
' lowercased name, and each key holds a list so that overloads and same-named symbols in different
' scopes can sit side by side. Routines and scoped variables carry a line range (VonZeile to
' BisZeile), which the lookup methods compare against the caller's current line. Every lookup and
' output method skips hidden entries, and most also skip entries not marked for the current
' processor. That processor flag is copied from a shared field when an entry is built, so the
' shared field must be set first.
Imports SoldeVia.AlreVia.ClassStruktur.eStrukturEintragTyp
Imports System.IO

Imports QWhale.Syntax

Public Class ClassStruktur
    ''' <summary>
    ''' Maps a lowercased name to a List(Of ClassStrukturEintrag); all readers cast d.Value or
    ''' HT(...) straight to that list type, so nothing else may be stored here.
    ''' </summary>
    Public HT As New Hashtable
    Public Enum eStrukturEintragTyp
        [Function]
        [Sub]
        [Define]
        [Dim]
    End Enum
    ''' <summary>
    ''' One symbol: a routine with an optional parameter list, a variable, or a define. A parameter
    ''' is itself a Dim entry with isParameter set.
    ''' </summary>
    Public Class ClassStrukturEintrag
        Public EintragTyp As eStrukturEintragTyp

        Public Parameter As List(Of ClassStrukturEintrag) = Nothing
        Public RueckgabeTyp As String
        Public Name As String
        Public Wert As String
        ''' <summary>
        ''' VonZeile/BisZeile give the scope or body range; -1 means global, and the lookups treat
        ''' any VonZeile &gt;= 0 as scoped.
        ''' </summary>
        Public VonZeile As Integer = -1
        Public BisZeile As Integer = -1
        Public Groesse As String = ""
        Public Typ As String
        Public Typ2 As String
        Public At As String
        Public Array As Boolean = False
        Public Hide As Boolean = False
        Public ZeilenNr As Integer = 0
        Public LibText As String = ""
        Public isLIB As Boolean = False
        Public isParameter As Boolean = False
        Public isFuerDiesenProzessor As Boolean
        ''' <summary>
        ''' Read only by the constructor, so changing it affects entries created afterwards but not
        ''' existing ones.
        ''' </summary>
        Public Shared SharedFuerDiesenProzessor As Boolean
        ''' <summary>
        ''' A library entry gets the "Lib_" prefix, which AsSubFunctionName, AsFileString and
        ''' AsString put before "Function"/"Sub".
        ''' </summary>
        Sub New(ByVal Name As String, ByVal eTyp As eStrukturEintragTyp, ByVal ZeilenNr As Integer, Optional ByVal isLIB As Boolean = False)
            EintragTyp = eTyp
            Me.Name = Name
            Me.ZeilenNr = ZeilenNr
            If isLIB Then LibText = "Lib_"
            Me.isLIB = isLIB

            isFuerDiesenProzessor = SharedFuerDiesenProzessor
        End Sub
        ''' <summary>
        ''' Nothing is ignored. The list is created lazily, so a non-Nothing Parameter always holds
        ''' at least one element.
        ''' </summary>
        Sub Parameter_eintragen(ByVal cs As ClassStrukturEintrag)
            If cs Is Nothing Then Exit Sub
            If Parameter Is Nothing Then Parameter = New List(Of ClassStrukturEintrag)
            Parameter.Add(cs)
        End Sub
        ''' <summary>
        ''' Used as the heading of a parameter hint, e.g. "Lib_Sub Delay" for a library Sub; Dim and
        ''' Define give an empty string.
        ''' </summary>
        Public Function AsSubFunctionName() As String
            Select Case EintragTyp
                Case eStrukturEintragTyp.Function
                    Return LibText & "Function " & Name
                Case eStrukturEintragTyp.Sub
                    Return LibText & "Sub " & Name
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Builds declaration text. Example: Function Add with parameters a and b, both with Typ
        ''' "Byte" and no Typ2, plus RueckgabeTyp "Word" gives "Function Add(a AS Byte, b AS Byte)
        ''' As Word".
        ''' </summary>
        Public Function AsFileString() As String
            Dim s As String = ""
            Select Case EintragTyp
                Case eStrukturEintragTyp.Function
                    s = LibText & "Function " & Name & "("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsFileString
                            ' The counter adds the comma only between parameters, never after the
                            ' last.
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ") As " & Me.RueckgabeTyp
                Case eStrukturEintragTyp.Sub
                    s = LibText & "Sub " & Name & "("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsFileString
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ")"
                Case eStrukturEintragTyp.Dim
                    ' Parameter form: optional Typ2 before the name, "[]" for arrays, then " AS
                    ' Typ". A parameter created from a bare string has empty Typ and Typ2, so it
                    ' prints only its name.
                    If isParameter Then
                        If Array Then
                            If Typ2 <> "" Then
                                s = Typ2 & " " & Name & "[]"
                            Else
                                s = Name & "[]"
                            End If

                        Else
                            If Typ2 <> "" Then
                                s = Typ2 & " " & Name
                            Else
                                s = Name
                            End If
                        End If
                        ' Unset string fields are Nothing, and VB's <> "" treats Nothing as empty,
                        ' so missing Typ, Typ2 or At are simply left out.
                        If Typ <> "" Then s &= " AS " & Typ
                        Return s
                    End If
                    ' Example: Name "buf", Array, Groesse "10", Typ "Byte", At "100" gives "Dim
                    ' buf[] [10] As Byte At 100".
                    If Array Then
                        s = "Dim " & Name & "[] "
                    Else
                        s = "Dim " & Name & " "
                    End If

                    If Groesse <> "" Then s &= "[" & Groesse & "] "
                    s &= "As " & Typ
                    If Typ2 <> "" Then s &= " As " & Typ2
                    If At <> "" Then s &= " At " & At
                Case eStrukturEintragTyp.Define
                    s = "#Define " & Name & " " & Wert
            End Select
            Return s
        End Function
        ''' <summary>
        ''' Builds the text inserted into the editor: the name, plus the argument names for
        ''' routines. Dim pieces keep a trailing space, so Add(a, b) becomes "Add(a , b )".
        ''' </summary>
        Public Function AsInsertString() As String
            Dim s As String = ""
            Select Case EintragTyp
                Case eStrukturEintragTyp.Function
                    s = Name & "("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsInsertString
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ")"
                Case eStrukturEintragTyp.Sub
                    s = Name & "("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsInsertString
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ")"
                Case eStrukturEintragTyp.Dim
                    If Array Then
                        s = Name & "[] "
                    Else
                        s = Name & " "
                    End If

                    If Groesse <> "" Then s &= "[" & Groesse & "] "
                Case eStrukturEintragTyp.Define
                    s = Name
            End Select
            Return s
        End Function
        ''' <summary>
        ''' Same layout as AsFileString but with the name wrapped in &lt;b&gt; tags, and with
        ''' parameters shown in their insert form (names only).
        ''' </summary>
        Public Function AsString() As String
            Dim s As String = ""
            Select Case EintragTyp
                Case eStrukturEintragTyp.Function
                    s = LibText & "Function <b>" & Name & "</b> ("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsInsertString
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ") AS " & Me.RueckgabeTyp
                Case eStrukturEintragTyp.Sub
                    s = LibText & "Sub <b>" & Name & "</b> ("
                    Dim i As Integer = 0
                    If Parameter IsNot Nothing Then
                        For Each cs As ClassStrukturEintrag In Parameter
                            i += 1
                            s &= cs.AsInsertString
                            If i < Parameter.Count Then s &= ", "
                        Next
                    End If
                    s &= ")"
                Case eStrukturEintragTyp.Dim
                    If isParameter Then
                        If Array Then
                            ' Typ2 is used without an empty check here; when it is Nothing the
                            ' text just starts with the space before <b>.
                            s = Typ2 & " <b>" & Name & "</b>[] "
                        Else
                            s = Typ2 & " <b>" & Name & "</b> "
                        End If

                        If Typ <> "" Then s &= "AS " & Typ
                        Return s
                    End If
                    s = "Dim <b>" & Name & "</b> "
                    If Groesse <> "" Then s &= "[" & Groesse & "] "
                    s &= "As " & Typ
                    If Typ2 <> "" Then s &= " as " & Typ2
                    If At <> "" Then s &= " At " & At
                Case eStrukturEintragTyp.Define
                    s = "#Define <b>" & Name & "</b> " & Wert
            End Select
            Return s
        End Function
    End Class

    Public Sub Clear()
        HT.Clear()
    End Sub

    ''' <summary>
    ''' Same-named entries, compared without case, are added to the existing list instead of
    ''' replacing it.
    ''' </summary>
    Public Sub Eintragen(ByVal Value As ClassStrukturEintrag)
        Dim obj As Object = HT(Value.Name.ToLower)
        If obj Is Nothing Then
            Dim l As New List(Of ClassStrukturEintrag)
            l.Add(Value)
            HT.Add(Value.Name.ToLower, l)
        Else
            'Es besteht bereits ein Eintrag, so fügen wir nur die Überladung hinzu
            CType(obj, List(Of ClassStrukturEintrag)).Add(Value)
        End If
    End Sub

    ''' <summary>
    ''' Reports whether Name is a visible symbol at line Zeile. A Function matches at once, without
    ''' StrukturTyp being set. Otherwise StrukturTyp receives the type of the entry being tested,
    ''' even when that entry is then skipped, and the method ends with the default False when
    ''' nothing matches.
    ''' </summary>
    Public Function inListe(ByVal Name As String, ByRef StrukturTyp As eStrukturEintragTyp, ByVal Zeile As Integer) As Boolean
        Dim l1 As List(Of ClassStrukturEintrag) = HT(Name.ToLower)
        If l1 Is Nothing Then Return False
        For Each cs As ClassStrukturEintrag In l1
            If cs.Hide Then Continue For
            If Not cs.isFuerDiesenProzessor Then Continue For
            If cs.EintragTyp = eStrukturEintragTyp.Function Then Return True
            StrukturTyp = cs.EintragTyp
            If cs.VonZeile >= 0 Then
                If cs.EintragTyp = eStrukturEintragTyp.Sub Then

                    ' Keys are the lowercased names, so this always holds. A Sub does not count
                    ' while Zeile lies strictly inside its body, and counts anywhere else.
                    If Name.ToLower = cs.Name.ToLower Then
                        If Zeile > cs.VonZeile And Zeile < cs.BisZeile Then Continue For
                        Return True
                    End If

                End If
                If Zeile >= cs.VonZeile And Zeile < cs.BisZeile Then Return True
            Else
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Applies the same scope rules as inListe but collects every match. It returns Nothing both
    ''' when the name is unknown and when no entry passes, because the function ends without Return
    ''' when the list is empty.
    ''' </summary>
    Public Function sucheEintraege(ByVal Name As String, ByVal Zeile As Integer) As List(Of ClassStrukturEintrag)
        Dim list As New List(Of ClassStrukturEintrag)

        Dim l1 As List(Of ClassStrukturEintrag) = HT(Name.ToLower)
        If l1 Is Nothing Then Return Nothing
        For Each cs As ClassStrukturEintrag In l1
            If cs.Hide Then Continue For
            If Not cs.isFuerDiesenProzessor Then Continue For
            If cs.VonZeile >= 0 Then
                If cs.EintragTyp = eStrukturEintragTyp.Sub Then
                    If Name.ToLower = cs.Name.ToLower Then
                        If Zeile > cs.VonZeile And Zeile < cs.BisZeile Then Continue For
                        list.Add(cs)
                        Continue For
                    End If
                ElseIf cs.EintragTyp = eStrukturEintragTyp.Function Then
                    list.Add(cs)
                    Continue For
                End If
                If Zeile >= cs.VonZeile And Zeile < cs.BisZeile Then list.Add(cs)
            Else
                list.Add(cs)
            End If
        Next
        If list.Count > 0 Then Return list
    End Function
    ''' <summary>
    ''' Fills the completion list with every entry whose key starts with the lowercased Text; blank
    ''' Text matches all keys. Zeile -1 means no position, so only unscoped Dims and Defines are
    ''' offered.
    ''' </summary>
    Public Function erzeugeListe(ByVal members As AlreViaListMembers, ByVal Text As String, ByVal Zeile As Integer) As Integer
        Dim c As Integer = 0
        Text = Text.ToLower
        Dim l As Integer = Text.Length
        For Each d As DictionaryEntry In HT
            Dim s As String = CStr(d.Key)
            If Text.Trim.Length > 0 Then
                If Not s.StartsWith(Text.ToLower) Then
                    Continue For
                End If
            End If
            Dim l1 As List(Of ClassStrukturEintrag) = d.Value
            For Each cs As ClassStrukturEintrag In l1
                If cs.Hide Then Continue For
                If Not cs.isFuerDiesenProzessor Then Continue For
                If Zeile <> -1 Then

                    Select Case cs.EintragTyp
                        Case eStrukturEintragTyp.Sub
                            ' Here the ranges are inclusive at both ends, unlike inListe: a Sub is
                            ' hidden from its own body, and scoped Dims/Defines show only inside
                            ' VonZeile..BisZeile.
                            If Zeile >= cs.VonZeile And Zeile <= cs.BisZeile Then Continue For

                        Case eStrukturEintragTyp.Define, eStrukturEintragTyp.Dim
                            If cs.VonZeile >= 0 Then
                                If Zeile < cs.VonZeile Or Zeile > cs.BisZeile Then Continue For
                            End If
                    End Select
                Else
                    Select Case cs.EintragTyp
                        Case eStrukturEintragTyp.Define, eStrukturEintragTyp.Dim
                            If cs.VonZeile >= 0 Then Continue For
                    End Select
                End If
                ' The description shows the declaration text. Image 1 is used for routines, 0 for
                ' Dims and 2 for Defines, the same images InListViewEintragen uses.
                Dim ali As AlreViaListMember = members.AddMember
                ali.Name = cs.Name
                ali.Description = cs.AsFileString
                Select Case cs.EintragTyp
                    Case eStrukturEintragTyp.Function
                        ali.ImageIndex = 1
                    Case eStrukturEintragTyp.Sub
                        ali.ImageIndex = 1
                    Case eStrukturEintragTyp.Dim
                        ali.ImageIndex = 0
                    Case eStrukturEintragTyp.Define
                        ali.ImageIndex = 2
                End Select

                ali.DisplayText = ali.Name


            Next
        Next
        ' Returns 0 only when the member collection holds exactly one item, counting any items it
        ' had before the call, and -1 otherwise.
        If members.Count > 1 Then Return -1
        If members.Count = 0 Then Return -1
        Return 0
    End Function
    ''' <summary>
    ''' When at least one visible Function or Sub exists, the whole stored list is returned,
    ''' including hidden, Dim and Define entries. This is why FillParameterInfo checks Hide and the
    ''' entry type again.
    ''' </summary>
    Public Function SucheFunktionSub(ByVal Name As String) As List(Of ClassStrukturEintrag)
        Dim list As New List(Of ClassStrukturEintrag)

        Dim l1 As List(Of ClassStrukturEintrag) = HT(Name.ToLower)
        If l1 Is Nothing Then Return Nothing
        For Each cs As ClassStrukturEintrag In l1
            If cs.Hide Then Continue For
            If cs.EintragTyp = eStrukturEintragTyp.Function Or cs.EintragTyp = eStrukturEintragTyp.Sub Then list.Add(cs)

        Next
        If list.Count > 0 Then Return l1
        Return Nothing
    End Function
    ''' <summary>
    ''' Adds one hint per matching overload, with each parameter's declaration text and the index of
    ''' the argument being typed.
    ''' </summary>
    Public Sub FillParameterInfo(ByVal members As AlreViaParameterInfo, ByVal Text As String, ByVal Parameterindex As Integer, ByVal Zeile As Integer)
        Dim listcs As List(Of ClassStrukturEintrag) = SucheFunktionSub(Text)
        If listcs Is Nothing Then Exit Sub
        For Each cs As ClassStrukturEintrag In listcs
            If cs.Hide Then Continue For
            If Not cs.isFuerDiesenProzessor Then Continue For
            If Zeile <> -1 Then
                Select Case cs.EintragTyp
                    Case eStrukturEintragTyp.Function, eStrukturEintragTyp.Sub
                        ' Skips a routine whose inclusive body range contains Zeile, so a routine
                        ' gets no hint while the cursor is inside its own body.
                        If Zeile >= cs.VonZeile And Zeile <= cs.BisZeile Then Continue For
                End Select
            End If
            If cs.EintragTyp = eStrukturEintragTyp.Function Then
                Dim li As AlreviaListMember = members.AddMember
                li.DisplayText = cs.AsSubFunctionName
                li.Qualifier = "As " & cs.RueckgabeTyp
                If cs.Parameter IsNot Nothing Then
                    ' Parameter is only non-Nothing with at least one element, so the array size
                    ' Count - 1 is never negative.
                    Dim pms(cs.Parameter.Count - 1) As ParameterMember
                    Dim i As Integer = 0
                    For Each c As ClassStrukturEintrag In cs.Parameter
                        pms(i) = New ParameterMember()
                        pms(i).Text = c.AsFileString
                        i += 1
                    Next
                    li.Parameters = pms
                End If
                li.CurrentParamIndex = Parameterindex
            End If
            If cs.EintragTyp = eStrukturEintragTyp.Sub Then
                Dim li As AlreviaListMember = members.AddMember
                li.DisplayText = cs.AsSubFunctionName
                li.Qualifier = ""
                If cs.Parameter IsNot Nothing Then
                    Dim pms(cs.Parameter.Count - 1) As ParameterMember
                    Dim i As Integer = 0
                    For Each c As ClassStrukturEintrag In cs.Parameter
                        pms(i) = New ParameterMember()
                        pms(i).Text = c.AsFileString
                        i += 1
                    Next

                    li.Parameters = pms
                End If
                li.CurrentParamIndex = Parameterindex
            End If
        Next

    End Sub
    ''' <summary>
    ''' An empty return type, or Nothing since VB compares it as "", makes a Sub; anything else
    ''' makes a Function with that return type.
    ''' </summary>
    Friend Sub SubFunktion_eintragen(ByVal Name As String, ByVal Parameter As ClassStrukturEintrag(), ByVal Rückgabewert As String, Optional ByVal ZeilenNr As Integer = 0)
        Dim cs As ClassStrukturEintrag
        If Rückgabewert = "" Then
            cs = New ClassStrukturEintrag(Name, eStrukturEintragTyp.Sub, ZeilenNr)
        Else
            cs = New ClassStrukturEintrag(Name, eStrukturEintragTyp.Function, ZeilenNr)
            cs.RueckgabeTyp = Rückgabewert
        End If

        For Each cse As ClassStrukturEintrag In Parameter
            cs.Parameter_eintragen(cse)
        Next
        Eintragen(cs)

    End Sub

    ''' <summary>
    ''' Each string becomes an untyped Dim parameter; e.g. ("Delay", {"ms"}, "") registers "Sub
    ''' Delay(ms)". With an empty array the method exits, so a routine with no parameters is not
    ''' registered through this overload.
    ''' </summary>
    Friend Sub SubFunktion_eintragen(ByVal Name As String, ByVal Parameter As String(), ByVal Rückgabewert As String, Optional ByVal ZeilenNr As Integer = 0)
        Dim LaengeParamter As Integer = Parameter.GetLength(0)
        If LaengeParamter <= 0 Then Exit Sub
        Dim csP(LaengeParamter - 1) As ClassStrukturEintrag
        Dim i As Integer = 0
        Dim pstr As String
        For Each pstr In Parameter
            csP(i) = New ClassStrukturEintrag(pstr, eStrukturEintragTyp.Dim, ZeilenNr)
            csP(i).Typ = ""
            csP(i).Typ2 = ""
            csP(i).At = ""
            csP(i).Array = False
            csP(i).isParameter = True
            i += 1

        Next


        SubFunktion_eintragen(Name, csP, Rückgabewert, ZeilenNr)
    End Sub

    ''' <summary>
    ''' The entry gets line number -1 and the default VonZeile of -1, so it is global. Its line
    ''' number is never shown in the list view, and it is offered even when erzeugeListe gets no
    ''' position.
    ''' </summary>
    Friend Sub Dim_eintragen(ByVal Name As String, ByVal Typ As String)
        Dim cs As New ClassStrukturEintrag(Name, eStrukturEintragTyp.Dim, -1)
        cs.Typ = Typ
        Eintragen(cs)
    End Sub


    Public isSystemInclude As Boolean
    Public SystemIncludeText As String = ""

    ''' <summary>
    ''' Writes the optional system include text, then one declaration line per visible library
    ''' entry, in Hashtable enumeration order. Any exception gives False, and lines already written
    ''' stay in the stream.
    ''' </summary>
    Public Function SchreibeLIB_Info(ByVal SR As StreamWriter) As Boolean
        Try
            If isSystemInclude Then SR.WriteLine(SystemIncludeText)


            Dim c As Integer = 0
            For Each d As DictionaryEntry In HT
                Dim s As String = CStr(d.Key)

                Dim l1 As List(Of ClassStrukturEintrag) = d.Value
                For Each cs As ClassStrukturEintrag In l1
                    If cs.Hide Then Continue For

                    If Not cs.isLIB Then Continue For
                    SR.WriteLine(cs.AsFileString)
                Next
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds a row per visible, non-parameter entry for this processor. The Tag numbers the kind:
    ''' Function 0, Sub 1, Dim 2, Define 3, library Function 4, library Sub 5. Exceptions are
    ''' swallowed, so rows added before a failure remain.
    ''' </summary>
    Public Sub InListViewEintragen(ByVal LV As System.Windows.Forms.ListView, ByVal AlleZeilennummern As Boolean)
        Try
            For Each d As DictionaryEntry In HT
                Dim s As String = CStr(d.Key)
                Dim l1 As List(Of ClassStrukturEintrag) = d.Value
                For Each cs As ClassStrukturEintrag In l1
                    If cs.Hide Then Continue For
                    If Not cs.isFuerDiesenProzessor Then Continue For
                    If cs.isParameter Then Continue For

                    Dim str As String = ""
                    Dim l As System.Windows.Forms.ListViewItem = Nothing
                    Select Case cs.EintragTyp
                        Case eStrukturEintragTyp.Function
                            l = LV.Items.Add("", 1)
                            If cs.isLIB Then
                                l.Tag = 4
                            Else
                                l.Tag = 0
                            End If
                        Case eStrukturEintragTyp.Sub
                            l = LV.Items.Add("", 1)
                            If cs.isLIB Then
                                l.Tag = 5
                            Else
                                l.Tag = 1
                            End If
                        Case eStrukturEintragTyp.Dim
                            If cs.VonZeile > 0 Then Continue For
                            l = LV.Items.Add("", 0)
                            l.Tag = 2
                        Case eStrukturEintragTyp.Define
                            If cs.VonZeile > 0 Then Continue For
                            l = LV.Items.Add("", 2)
                            l.Tag = 3

                    End Select
                    ' The name sub-item carries the insert text in its Tag, and the next sub-item
                    ' shows the declaration.
                    Dim item As System.Windows.Forms.ListViewItem.ListViewSubItem = l.SubItems.Add(cs.Name)
                    item.Tag = cs.AsInsertString
                    l.SubItems.Add(cs.AsFileString)
                    Dim zeigeZeilenNr As Boolean = True
                    ' A line number is shown only when it is positive, and only for non-system
                    ' includes unless AlleZeilennummern asks for all.
                    If cs.ZeilenNr > 0 Then
                        zeigeZeilenNr = AlleZeilennummern Or Not isSystemInclude
                    Else
                        zeigeZeilenNr = False
                    End If
                    l.SubItems.Add(IIf(zeigeZeilenNr, cs.ZeilenNr.ToString, ""))
                    l.ToolTipText = cs.AsFileString
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private _Filename As String = ""
    Property Filename() As String
        Get
            Return _Filename
        End Get
        Set(ByVal Value As String)
            ' A trailing "INFO" in any letter case is cut off and marks the file as lib info.
            ' "Motor.libinfo" has "INFO" at index 9, and 13 - 4 = 9, so it becomes "Motor.lib".
            ' "Info.txt" keeps its name because its match is at 0, not at 4.
            Dim i As Integer = Value.ToUpper.LastIndexOf("INFO")
            If i >= 0 AndAlso i = Value.Length - 4 Then
                _Filename = Value.Substring(0, Value.Length - 4)
                istLibInfo = True
            Else
                _Filename = Value
                istLibInfo = False
            End If
        End Set
    End Property

    Private _Pfad As String = ""
    Property Pfad() As String
        Get
            Return _Pfad
        End Get
        Set(ByVal Value As String)
            _Pfad = Value
        End Set
    End Property

    Public istLibInfo As Boolean = False
End Class
