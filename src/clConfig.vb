''' <summary>
''' Keeps the configuration as a list of scrTypeValue entries, each looked up by its Typ name. The
''' whole list is loaded and saved through mGlobal.sd.
''' </summary>
Public Class clConfig
    ''' <summary>
    ''' Until loadConfigData assigns it, this is Nothing, and any property call then fails on
    ''' vConfigDataLst.Count. Elements are untyped, and every property casts each element it scans
    ''' to scrTypeValue.
    ''' </summary>
    Private vConfigDataLst As ArrayList

    ''' <summary>
    ''' Every property reads vConfigDataLst, so this must run before any of them is used.
    ''' </summary>
    Public Sub loadConfigData()
        ' Opening, loading and closing go through the same mGlobal.sd object, and saveConfigData
        ' uses the same object in the same order.
        mGlobal.sd.Open()
        ' This replaces the whole list reference, so any setter changes not yet written by
        ' saveConfigData are dropped when this runs again.
        vConfigDataLst = mGlobal.sd.loadConfigData
        mGlobal.sd.close()

    End Sub

    ''' <summary>
    ''' Setters change only the in-memory list. Nothing is stored until this writes the whole list
    ''' back.
    ''' </summary>
    Public Sub saveConfigData()
        mGlobal.sd.Open()
        ' No setter adds or removes entries. So the list written here holds the same entries, in
        ' the same order, that loadConfigData read, and only their Values can differ.
        mGlobal.sd.saveConfigData(vConfigDataLst)
        mGlobal.sd.close()

    End Sub

    ''' <summary>
    ''' The getter returns "" when no entry with this Typ exists, and the setter then changes
    ''' nothing. With duplicate Typ entries only the first is used. The other string properties
    ''' follow the same pattern.
    ''' </summary>
    Public Property TestOhnePatientOK As String
        Get
            ' The empty-string default is what callers get for a missing key, so an entry whose
            ' Value is "" cannot be told apart from no entry.
            Dim strback As String = ""

            ' The scan runs from the front and stops at the first match. For an empty list the
            ' range is 0 To -1, the body never runs, and the result is "".
            For i As Integer = 0 To vConfigDataLst.Count - 1
                ' The string literal is the only link to the stored entry. Changing it here but
                ' not in the setter would make the getter and setter work on different entries.
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "TestOhnePatientOK" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            ' Assigning to the property's own name sets the getter's return value.
            TestOhnePatientOK = strback
        End Get
        Set(ByVal value As String)
            ' The setter uses the same front-to-back first-match scan as the getter, so both
            ' always reach the same entry.
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "TestOhnePatientOK" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Same lookup as TestOhnePatientOK, keyed on the Typ "EnablePatientLoeschenOK".
    ''' </summary>
    Public Property EnablePatientLoeschenOK As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnablePatientLoeschenOK" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            EnablePatientLoeschenOK = strback
        End Get
        Set(ByVal value As String)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnablePatientLoeschenOK" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Same lookup, keyed on "EnableTestdatenLoeschenOK". The key differs from the previous
    ''' property only in its middle word.
    ''' </summary>
    Public Property EnableTestdatenLoeschenOK As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnableTestdatenLoeschenOK" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            EnableTestdatenLoeschenOK = strback
        End Get
        Set(ByVal value As String)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnableTestdatenLoeschenOK" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property


    ''' <summary>
    ''' Same lookup, keyed on "EnablePatientImportOK".
    ''' </summary>
    Public Property EnablePatientImportOK As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnablePatientImportOK" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            EnablePatientImportOK = strback
        End Get
        Set(ByVal value As String)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "EnablePatientImportOK" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property


    ''' <summary>
    ''' Same lookup, keyed on "AufgabenSerie". The value is passed through as a string with no
    ''' parsing here.
    ''' </summary>
    Public Property AufgabenSerie As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "AufgabenSerie" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            AufgabenSerie = strback
        End Get
        Set(ByVal value As String)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "AufgabenSerie" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Same lookup, keyed on "LoesungsWegSpeichern".
    ''' </summary>
    Public Property LoesungsWegSpeichern As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "LoesungsWegSpeichern" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            LoesungsWegSpeichern = strback
        End Get
        Set(ByVal value As String)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "LoesungsWegSpeichern" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property


    ''' <summary>
    ''' The stored Typ key is "KugelBewegung", not the property name.
    ''' </summary>
    Public Property KugelBewegungZeigen As String
        Get
            Dim strback As String = ""

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "KugelBewegung" Then
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            KugelBewegungZeigen = strback
        End Get
        Set(ByVal value As String)
            ' The setter must use the same "KugelBewegung" key as the getter. Otherwise written
            ' values would not be read back.
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "KugelBewegung" Then
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' A missing entry gives 0.
    ''' </summary>
    Public Property KugelGeschwindigkeit As Integer
        Get
            ' The 0 default also matches a stored value of 0, so callers cannot tell a missing
            ' entry from a zero one.
            Dim strback As Integer = 0

            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "KugelGeschwindigkeit" Then
                    ' Value is converted implicitly to Integer. A stored "12" gives 12, but text
                    ' that is not a number makes the getter throw instead of returning the 0
                    ' default.
                    strback = CType(vConfigDataLst(i), scrTypeValue).Value
                    Exit For
                End If
            Next
            KugelGeschwindigkeit = strback
        End Get
        Set(ByVal value As Integer)
            For i As Integer = 0 To vConfigDataLst.Count - 1
                If CType(vConfigDataLst(i), scrTypeValue).Typ = "KugelGeschwindigkeit" Then
                    ' The Integer is stored through the same implicit conversion, so writing 12
                    ' and reading it back after save and load gives 12 again.
                    CType(vConfigDataLst(i), scrTypeValue).Value = value
                    Exit For
                End If
            Next
        End Set
    End Property

End Class
