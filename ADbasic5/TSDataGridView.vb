Public Class TSDataGridView
    'Tabelle der Parameterfenster

    Inherits DataGridView
End Class
