''' <summary>
''' Registers the built-in routines of the "ADwin-Card" include in one shared ClassStruktur. Each
''' entry gives a name, its parameter names, a return type (empty for none) and 0. Most I/O routines
''' appear twice, once with an X suffix and once with a Y suffix. The CO4_ and VR6_ groups have no
''' suffix. The shared Struktur property builds the structure lazily through the constructor.
''' Callers read only that property and never keep an instance.
''' </summary>
Public Class classKartenStruktur
    Private Shared _Struktur As ClassStruktur

    Public Shared ReadOnly Property Struktur As ClassStruktur
        Get
            ' The constructor assigns _Struktur as a side effect, so the local instance is unused.
            ' Calling New again anywhere would rebuild and replace the shared structure.
            If _Struktur Is Nothing Then Dim x As New classKartenStruktur
            Return _Struktur
        End Get
    End Property

    Public Sub New()
        '*************************** ADWIN-Card ************************************
        _Struktur = New ClassStruktur
        _Struktur.Filename = "ADwin-Card"

        ' The flag is set before any entry is added. Because it is a Shared member of the entry
        ' class, it is not tied to this structure alone.
        ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor = True
        _Struktur.isSystemInclude = True

        _Struktur.SubFunktion_eintragen("DAC", New String() {"channel", "value"}, "", 0)
        ' The X and Y forms are separate entries with identical signatures. Adding a routine for
        ' one side does not add it for the other.
        _Struktur.SubFunktion_eintragen("ADCX", New String() {"channel", "gain"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("ADCY", New String() {"channel", "gain"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Clear_DigoutX", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("Clear_DigoutY", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("CO4_Clear", New String() {""}, "", 0)
        _Struktur.SubFunktion_eintragen("CO4_Read", New String() {"counter_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("CO4_Start", New String() {""}, "", 0)
        _Struktur.SubFunktion_eintragen("CO4_Stop", New String() {""}, "", 0)
        _Struktur.SubFunktion_eintragen("DACX", New String() {"channel", "value"}, "", 0)
        _Struktur.SubFunktion_eintragen("DACY", New String() {"channel", "value"}, "", 0)
        _Struktur.SubFunktion_eintragen("DiginX", New String() {"bit_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("DiginY", New String() {"bit_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Digin_WordX", New String() {""}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Digin_WordY", New String() {""}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Digout_WordX", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Digout_WordY", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("ReadADCX", New String() {"no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("ReadADCY", New String() {"no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Set_DigoutX", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("Set_DigoutY", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("Set_MUXX", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Set_MUXY", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Start_ConvX", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Start_ConvY", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Wait_EOCX", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Wait_EOCY", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("VR6_Clear", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("VR6_Latch", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("VR6_Read", New String() {"counter_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("VR6_ReadLatch", New String() {"counter_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("VR6_SetMode", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("VR6_Start", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("VR6_Stop", New String() {"pattern"}, "", 0)
    End Sub

End Class
