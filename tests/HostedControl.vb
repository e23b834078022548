Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Hosts one MCCB on a shown Form, as a program does, and records what ItemSelectionChanged
''' carries. xunit disposes each test's instance, which closes its form.
''' </summary>
Public MustInherit Class HostedControl
    Implements IDisposable
    Protected ReadOnly Host As New Form
    Protected ReadOnly Combo As New MCCB.MCCB
    Protected Raised As System.Array

    Protected Sub New()
        Host.Controls.Add(Combo)
        AddHandler Combo.ItemSelectionChanged, Sub(values) Raised = values
        Host.Show()
    End Sub

    ''' <summary>Adds a Name column of 100 pixels, a right-aligned City column of 80, and the rows.</summary>
    Protected Sub Fill(ParamArray rows As String())
        Combo.AddColumn(100, "Name")
        Combo.AddColumn(80, "City", HorizontalAlignment.Right)
        For Each row In rows
            Combo.AddRow(row.Split(","c))
        Next
    End Sub

    Protected Function Part(name As String) As Control
        Return Combo.Controls(name)
    End Function

    Protected ReadOnly Property List As ListView
        Get
            Return CType(Part("MyLV"), ListView)
        End Get
    End Property

    ''' <summary>Raises a mouse event on a part as the user's mouse does, e.g. "OnClick".</summary>
    Protected Sub Mouse(part As Control, handler As String)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(part, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs act while a timer closes every message box it shows; returns "caption: text" of each.
    ''' Mono's message box form keeps its text in the field msgbox_text.
    ''' </summary>
    Protected Function MessagesOf(act As Action) As List(Of String)
        Dim own = Application.OpenForms.Cast(Of Form).ToList()
        Dim shown As New List(Of String)
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form).Except(own).ToList()
                        Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        shown.Add(box.Text & ": " & CStr(text.GetValue(box)))
                        box.Close()
                    Next
                End Sub
            closer.Start()
            act()
        End Using
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
    End Sub
End Class
