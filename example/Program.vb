''' <summary>A form hosting one MCCB; picking a row puts its values in the form's title.</summary>
Module Program
    ''' <summary>
    ''' Each row is given as a string array with one value per column, in the order the columns were
    ''' added.
    ''' </summary>
    Sub Main()
        Dim form As New Form With {.Text = "MCCB example", .Size = New Size(360, 260)}
        Dim combo As New MCCB.MCCB With {.Location = New Point(20, 20)}
        form.Controls.Add(combo)
        combo.AddColumn(60, "Code")
        combo.AddColumn(120, "Country")
        ' Right alignment applies to this column's value box as well as its list column.
        combo.AddColumn(100, "People (M)", HorizontalAlignment.Right)
        combo.AddRow(New String() {"FR", "France", "68.4"})
        combo.AddRow(New String() {"DE", "Germany", "83.5"})
        combo.AddRow(New String() {"IT", "Italy", "58.9"})
        combo.AddRow(New String() {"NO", "Norway", "5.6"})
        combo.AddRow(New String() {"PT", "Portugal", "10.6"})
        ' ItemSelectionChanged passes the picked row's values as an array, so the title becomes
        ' e.g. "FR | France | 68.4".
        AddHandler combo.ItemSelectionChanged,
            Sub(values) form.Text = String.Join(" | ", CType(values, String()))
        Application.Run(form)
    End Sub
End Module
