''' <summary>
''' Holds norm table rows loaded from a DataTable and answers lookups against them. getZ_Wert and
''' get_PR take the rows of one table type and clamp a raw score to that type's first and last row.
''' Inside that range they take the value of the exact or next higher score row. The RS_Korrektur
''' functions adjust a raw score for age and years of education, each with its own coefficients. The
''' row list is filled only in the constructor and is only read afterwards, so every lookup depends
''' on the row order of the source table.
''' </summary>
Public Class clNormWerte
    ''' <summary>
    ''' One boxed stcNormWerte per table row, in the DataTable's row order; the lookups need that
    ''' order to be ascending by rs within each type.
    ''' </summary>
    Private alNormwerte As New ArrayList
    Private idx As Integer = 0

    ''' <summary>
    ''' One norm row, holding the values of the typ, rs, z_wert and pr columns.
    ''' </summary>
    Private Structure stcNormWerte
        Dim TabTyp As Integer
        Dim idx As Integer
        Dim rs As Single
        Dim zWert As Single
        Dim pr As Integer
    End Structure
    ''' <summary>
    ''' A Nothing table leaves the list empty, so every lookup then returns "-". Cells are converted
    ''' implicitly, so a DBNull or non-numeric cell throws here.
    ''' </summary>
    Public Sub New(ByVal dt_NormWerte As DataTable)
        If Not dt_NormWerte Is Nothing Then
            Dim i As Integer
            Dim nw As stcNormWerte
            For i = 0 To dt_NormWerte.Rows.Count - 1
                nw = New stcNormWerte()
                nw.idx = idx
                nw.TabTyp = dt_NormWerte.Rows(i)("typ")
                nw.rs = dt_NormWerte.Rows(i)("rs")
                nw.zWert = dt_NormWerte.Rows(i)("z_wert")
                nw.pr = dt_NormWerte.Rows(i)("pr")
                Me.alNormwerte.Add(nw)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the z value for raw score rs in table TabTyp as text with two decimals, or "-" when
    ''' the type has no rows. Scores outside the type's range take the first or last row's value.
    ''' In-range scores take an exact match or the next higher row, with no interpolation. Example:
    ''' with rows rs 10 → z 1.0 and rs 12 → z 1.5, rs 11 records 10 as lower, stops at 12, and since
    ''' 12 − 10 ≠ 0 returns "1,50".
    ''' </summary>
    Public Function getZ_Wert(ByVal TabTyp As Integer, ByVal rs As Single) As String
        Dim retVal As String = "-"
        Dim t, vNorm As stcNormWerte
        Dim nwLower, nwUpper As stcNormWerte


        Dim i As Integer
        Dim zWert As Single = 0
        Dim rsL As Single = 0
        Dim rsU As Single = 0
        Dim zL As Single = 0
        Dim zU As Single = 0
        Dim x As New ArrayList


        ' Copies the matching rows in list order; x(0) and the last entry then serve as the lowest
        ' and highest score of this type.
        For i = 0 To Me.alNormwerte.Count - 1
            t = Me.alNormwerte(i)
            If t.TabTyp = TabTyp Then
                x.Add(Me.alNormwerte(i))
            End If
        Next
        If x.Count > 0 Then


            nwLower = x(0)
            nwUpper = x(x.Count - 1)

            If rs < nwLower.rs Then
                zWert = nwLower.zWert
                ' Replacing the point gives a comma decimal separator when the current culture
                ' formats with a point; under a comma culture the text is unchanged.
                retVal = zWert.ToString("0.00").Replace(".", ",")
            ElseIf rs > nwUpper.rs Then
                zWert = nwUpper.zWert
                retVal = zWert.ToString("0.00").Replace(".", ",")
            Else
                ' Stops at the first exact match or the first row above rs; rows below rs
                ' overwrite rsL on the way, which leaves the nearest lower row.
                For i = 0 To x.Count - 1
                    vNorm = x(i)
                    If rs = vNorm.rs Then
                        zWert = vNorm.zWert
                        rsL = vNorm.rs
                        rsU = vNorm.rs
                        zL = vNorm.zWert
                        zU = vNorm.zWert
                        Exit For
                    Else
                        If vNorm.rs < rs Then
                            rsL = vNorm.rs
                            zL = vNorm.zWert
                        End If
                        If vNorm.rs > rs Then
                            rsU = vNorm.rs
                            zU = vNorm.zWert
                            Exit For
                        End If
                    End If

                Next
                ' On an exact match rsL and rsU are equal, so zWert keeps the matched value;
                ' otherwise the upper neighbour's value is used.
                If (rsU - rsL) <> 0 Then
                    zWert = zU
                End If
                retVal = zWert.ToString("0.00").Replace(".", ",")
            End If
        End If

        Return retVal
    End Function
    ''' <summary>
    ''' Same search as getZ_Wert but returns the pr column as an integer string. With rows rs 10 →
    ''' pr 40 and rs 12 → pr 55, rs 11 gives "55", rs 5 gives "40", and an unknown type gives "-".
    ''' </summary>
    Public Function get_PR(ByVal TabTyp As Integer, ByVal rs As Single) As String
        Dim retVal As String = "-"
        Dim t, vNorm As stcNormWerte
        Dim nwLower, nwUpper As stcNormWerte


        Dim i As Integer
        Dim prVal As Integer
        Dim rsL As Single = 0
        Dim rsU As Single = 0
        Dim prL As Integer = 0
        Dim prU As Integer = 0
        Dim x As New ArrayList


        For i = 0 To Me.alNormwerte.Count - 1
            t = Me.alNormwerte(i)
            If t.TabTyp = TabTyp Then
                x.Add(Me.alNormwerte(i))
            End If
        Next
        If x.Count > 0 Then


            nwLower = x(0)
            nwUpper = x(x.Count - 1)

            If rs < nwLower.rs Then
                prVal = nwLower.pr
                retVal = prVal.ToString
            ElseIf rs > nwUpper.rs Then
                prVal = nwUpper.pr
                retVal = prVal.ToString
            Else
                For i = 0 To x.Count - 1
                    vNorm = x(i)
                    If rs = vNorm.rs Then
                        prVal = vNorm.pr
                        rsL = vNorm.rs
                        rsU = vNorm.rs
                        Exit For
                    Else
                        If vNorm.rs < rs Then
                            rsL = vNorm.rs
                            prL = vNorm.pr
                        End If
                        If vNorm.rs > rs Then
                            rsU = vNorm.rs
                            prU = vNorm.pr
                            Exit For
                        End If
                    End If

                Next
                If (rsU - rsL) <> 0 Then
                    prVal = prU
                End If
                retVal = prVal.ToString
            End If
        End If

        Return retVal
    End Function


#Region "RS_Korrekturen"
    ''' <summary>
    ''' Caps age at 99 so that 100 − Alter stays at least 1 and the base-10 logarithm is finite. The
    ''' score is shifted by the age term and the square-root-of-years term, then by +1 for "M" and
    ''' −1 for "W" (case-insensitive); other values leave it unchanged. Example: Alter 40 with 16
    ''' years gives log10(60) − 1.78 ≈ −0.0018, which adds about 0.03; √16 − 3.69 = 0.31 subtracts
    ''' about 0.33. So rs drops by about 0.30 before the sex term.
    ''' </summary>
    Public Function RS_Korrektur_Tab1(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer, ByVal Geschlecht As Char) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 18.31 * (Math.Log(100 - Alter, 10) - 1.78) - 1.08 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        If Geschlecht.ToString.ToUpper = "M" Then val += 1
        If Geschlecht.ToString.ToUpper = "W" Then val -= 1
        Return val
    End Function
    ''' <summary>
    ''' Same age and years formula as Tab1 but with smaller coefficients and no sex term. A negative
    ''' years value makes Math.Sqrt return NaN, and so the result is NaN.
    ''' </summary>
    Public Function RS_Korrektur_Tab2(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 1.89 * (Math.Log(100 - Alter, 10) - 1.78) - 0.31 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    Public Function RS_Korrektur_Tab3(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 0.41 * (Math.Log(100 - Alter, 10) - 1.78) - 0.05 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    Public Function RS_Korrektur_Tab11(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 30.05 * (Math.Log(100 - Alter, 10) - 1.78) - 2.43 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    Public Function RS_Korrektur_Tab12(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 19.44 * (Math.Log(100 - Alter, 10) - 1.78) - 5.25 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    Public Function RS_Korrektur_Tab13(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 17.59 * (Math.Log(100 - Alter, 10) - 1.78) - 5.89 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    ''' <summary>
    ''' Applies the logarithmic age term alone; Alter 40 adds about 0.04 (20.9 × 0.0018).
    ''' </summary>
    Public Function RS_Korrektur_Tab14(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 20.9 * (Math.Log(100 - Alter, 10) - 1.78)
        Return val
    End Function
    ''' <summary>
    ''' Here age enters linearly around 38.62 instead of through a logarithm, so the cap at 99 only
    ''' limits the term's size. Example: Alter 40 with 9 years: 0.2 × 1.38 adds 0.28, and
    ''' subtracting 13.01 × (3 − 3.69) adds about 8.98, so rs rises by about 9.25.
    ''' </summary>
    Public Function RS_Korrektur_Tab15(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs + 0.2 * (Alter - 38.62) - 13.01 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
    Public Function RS_Korrektur_Tab16(ByVal rs As Single, ByVal Alter As Integer, ByVal Ausbildungsdauer As Integer) As Single
        If Alter > 99 Then Alter = 99
        Dim val As Single = rs - 15.58 * (Math.Log(100 - Alter, 10) - 1.78) - 5.37 * (Math.Sqrt(Ausbildungsdauer) - 3.69)
        Return val
    End Function
#End Region

End Class
