''' <summary>
''' Holds one advertisement record and converts it between a list-view row, a text record of five
''' fields joined by Chr(2), and, through Convert, one string of many records joined by Chr(1).
''' toText and the one-string constructor mirror each other field for field, with color read back
''' through Val. Convert picks its direction from the argument's runtime type.
''' </summary>
Class Advertisement
    Public text As String
    Public firma As String
    Public datum As String
    Public odkaz As String
    Public color As Integer
    ReadOnly Property all() As String
        Get
            Return Me.text & " " & Me.firma & " " & Me.datum
        End Get
    End Property
    Public Sub New(ByVal text As String, ByVal firma As String, ByVal datum As String, ByVal odkaz As String)
        Me.text = text
        Me.firma = firma
        Me.datum = datum
        Me.odkaz = odkaz
    End Sub
    Public Function toLVI()
        Dim lvi As ListViewItem = New ListViewItem(New String() {Me.text, Me.datum, Me.firma})
        ' An Integer compared with Nothing is compared with 0, so color 0 keeps the default window
        ' background.
        If Me.color <> Nothing Then
            lvi.BackColor = System.Drawing.Color.FromArgb(Me.color)
        Else
            lvi.BackColor = SystemColors.Window
        End If
        ' Tag holds the record itself, so code holding the row can reach its fields.
        lvi.Tag = Me
        Return lvi
    End Function
    ReadOnly Property toText() As String
        Get
            Return Me.text & Chr(2) & Me.firma & Chr(2) & Me.datum & Chr(2) & Me.odkaz & Chr(2) & Me.color
        End Get
    End Property
    Public Sub New(ByVal text As String)
        ' Fields A, B, C, D and 5 joined by Chr(2) give text A, firma B, datum C, odkaz D and
        ' color 5.
        Me.New(Split(text, Chr(2))(0), Split(text, Chr(2))(1), Split(text, Chr(2))(2), Split(text, Chr(2))(3))
        Me.color = Val(Split(text, Chr(2))(4))
    End Sub
    Public Shared Function Convert(ByVal o As Object)
        If Not o Is Nothing Then
            If o.GetType().IsArray() Then
                ' An empty array returns an empty string.
                If DirectCast(o, Array).GetUpperBound(0) >= 0 Then
                    Dim arr As ArrayList = New ArrayList
                    For i As Integer = 0 To UBound(DirectCast(o, Array))
                        arr.Add(DirectCast(o, Advertisement())(i).toText)
                    Next
                    Return Join(DirectCast(arr.ToArray(GetType(String)), String()), Chr(1))
                End If
                Return ""
            Else
                ' An empty string returns Nothing rather than an empty array.
                If Len(o) > 0 Then
                    Dim arr As String() = Split(o, Chr(1))
                    If UBound(arr) >= 0 Then
                        Dim retval(UBound(arr)) As Advertisement
                        For i As Integer = 0 To retval.GetUpperBound(0)
                            retval(i) = New Advertisement(arr(i))
                        Next
                        Return retval
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End If
        ' A null argument returns an empty string.
        Return ""
    End Function
    Public Shared Function contains(ByVal r As ArrayList, ByVal url As String) As Boolean
        For j As Integer = 0 To r.Count - 1
            ' Records are matched only by odkaz, and every item must be an Advertisement for
            ' DirectCast to succeed.
            If DirectCast(r(j), Advertisement).odkaz = url Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
