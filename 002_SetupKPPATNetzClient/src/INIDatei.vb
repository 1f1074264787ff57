''' <summary>
''' An INI file of the client, written in the ANSI code page as the front end reads it.
''' </summary>
Public Class INIDatei

    Private Shared ReadOnly mKodierung As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
    Private ReadOnly mDatei As String

    Public Sub New(ByVal pDatei As String)
        mDatei = pDatei
    End Sub

    ''' <summary>
    ''' Writes pSchluessel=pWert into [pAbschnitt]: the file and the section are created when missing,
    ''' a key that is there is replaced in place, everything else stays.
    ''' </summary>
    Public Sub WertSchreiben(ByVal pAbschnitt As String, ByVal pSchluessel As String, ByVal pWert As String)

        Dim mZeilen As New List(Of String)
        Dim mImAbschnitt As Boolean = False
        Dim mEinfuegen As Integer = -1

        If IO.File.Exists(mDatei) Then mZeilen.AddRange(IO.File.ReadAllLines(mDatei, mKodierung))

        For i As Integer = 0 To mZeilen.Count - 1
            Dim mZeile As String = mZeilen(i).Trim
            If mZeile.StartsWith("[") Then
                If mImAbschnitt Then Exit For
                mImAbschnitt = String.Equals(mZeile, "[" & pAbschnitt & "]", StringComparison.OrdinalIgnoreCase)
                If mImAbschnitt Then mEinfuegen = i + 1
            ElseIf mImAbschnitt And mZeile <> "" Then
                If String.Equals(mZeile.Split("="c)(0).Trim, pSchluessel, StringComparison.OrdinalIgnoreCase) Then
                    mZeilen(i) = pSchluessel & "=" & pWert
                    IO.File.WriteAllLines(mDatei, mZeilen, mKodierung)
                    Exit Sub
                End If
                mEinfuegen = i + 1
            End If
        Next

        If mEinfuegen < 0 Then
            mZeilen.Add("[" & pAbschnitt & "]")
            mEinfuegen = mZeilen.Count
        End If
        mZeilen.Insert(mEinfuegen, pSchluessel & "=" & pWert)
        IO.File.WriteAllLines(mDatei, mZeilen, mKodierung)

    End Sub

End Class
