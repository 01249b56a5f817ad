''' <summary>
''' Registers the built-in routines of the "ADwin-L16" include in one shared ClassStruktur. Its
''' eleven entries match, name for name and signature for signature, the first eleven entries of the
''' ADwin-Gold list. The shared Struktur property builds the structure lazily through the
''' constructor.
''' </summary>
Public Class classL16Struktur
    Private Shared _Struktur As ClassStruktur

    Public Shared ReadOnly Property Struktur As ClassStruktur
        Get
            ' Only the constructor's side effect on _Struktur is used. A later explicit New would
            ' replace the cached structure.
            If _Struktur Is Nothing Then Dim x As New classL16Struktur
            Return _Struktur
        End Get
    End Property

    Public Sub New()
        '*************************** ADWIN-L16 ************************************
        _Struktur = New ClassStruktur
        _Struktur.Filename = "ADwin-L16"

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
    End Sub

End Class
