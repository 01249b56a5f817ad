''' <summary>
''' Registers the built-in routines of the "ADwin-Gold" include in one shared ClassStruktur. Each
''' entry gives a name, its parameter names, a return type and 0. Routines without a return type get
''' an empty string. The constructor fills the shared field, and the Struktur property runs it only
''' while that field is still Nothing.
''' </summary>
Public Class classGoldStruktur
    Private Shared _Struktur As ClassStruktur

    Public Shared ReadOnly Property Struktur As ClassStruktur
        Get
            ' The new instance is thrown away; only its constructor's assignment to _Struktur
            ' matters. Any explicit New elsewhere replaces the shared structure with a fresh one.
            If _Struktur Is Nothing Then Dim x As New classGoldStruktur
            Return _Struktur
        End Get
    End Property

    Public Sub New()
        '*************************** ADWIN Gold ************************************
        _Struktur = New ClassStruktur
        _Struktur.Filename = "ADwin-Gold"

        ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor = True
        _Struktur.isSystemInclude = True

        _Struktur.SubFunktion_eintragen("ADC", New String() {"channel", "gain"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Clear_Digout", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("DAC", New String() {"channel", "value"}, "", 0)
        _Struktur.SubFunktion_eintragen("Digin", New String() {"bit_no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Digin_Word", New String() {""}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Digout_Word", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("ReadADC", New String() {"no"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Set_Digout", New String() {"bit_no"}, "", 0)
        _Struktur.SubFunktion_eintragen("Set_MUX", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Start_Conv", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("Wait_EOC", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("ADC12", New String() {"channel", "gain"}, "Long", 0)
        _Struktur.SubFunktion_eintragen("Conf_DIO", New String() {"pattern"}, "", 0)
        _Struktur.SubFunktion_eintragen("ReadADC12", New String() {"no"}, "Long", 0)
    End Sub

End Class
