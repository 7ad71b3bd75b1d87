' Collects a performer's details as strings from loosely formatted label/value pairs, such as
' those scraped from a web page, and renders them as a labeled text block. SetActorAttribute
' cleans a label, maps its synonyms onto one property and ignores labels it does not recognize. A
' later call with the same label overwrites the earlier value. GetActorDetail then passes each
' displayed field through NormalizeData, so empty or placeholder values appear as "N/A". Name,
' gender, biography and the two IDs are stored but never appear in that text. The class is marked
' Serializable, so every field must stay serializable.
Imports System.Text

''' <summary>
''' ActorDetail holds the detail information of a performer.
''' </summary>
<Serializable()>
Public Class ActorDetail
    ''' <summary>
    ''' Set only by the constructor or the ActorName property; no label in SetActorAttribute maps to
    ''' it.
    ''' </summary>
    Private _ActorName As String
    Private _AKA As String
    Private _Gender As String
    Private _Birthday As String
    Private _Astrology As String
    Private _Birthplace As String
    Private _YearsActive As String
    Private _Website As String
    Private _Ethnicity As String
    Private _Nationality As String
    Private _HairColor As String
    Private _Height As String
    Private _Weight As String
    Private _Measurements As String
    Private _Tattoos As String
    Private _Piercings As String
    Private _IMDB_ID As String
    Private _TMDB_ID As String
    Private _biography As String
    ''' <summary>
    ''' Read and written through a property that turns Nothing into "", which GetActorDetail relies
    ''' on when it trims this value.
    ''' </summary>
    Private _DateOfDeath As String

    ''' <summary>
    ''' Cleans the label, then matches it against fixed lowercase synonyms. For example, "  Hair
    ''' Color:&amp;nbsp;" becomes "hair color" and is stored in HairColor. A label that matches no
    ''' case is dropped without error.
    ''' </summary>
    Public Sub SetActorAttribute(attribute As String, value As String)
        ' Lowercasing first makes the later "<br>" removal catch "<BR>" as well. It also lets the
        ' Select Case use only lowercase strings.
        attribute = LCase(attribute)
        attribute = attribute.Replace("&nbsp;", "")
        attribute = attribute.Replace(vbCrLf, "")
        attribute = attribute.Replace(Chr(9), "")
        attribute = attribute.Replace("<br>", "")
        ' Colons, semicolons and commas are removed anywhere in the label, not only at its end, so
        ' "Date, of death" still maps to DateOfDeath.
        attribute = attribute.Replace(":", "")
        attribute = attribute.Replace(";", "")
        attribute = attribute.Replace(",", "")
        ' Trimming comes after the removals because deleting an entity or tag can leave spaces at
        ' either end.
        attribute = attribute.Trim()

        ' Turns a Nothing value into "", so a recognized label never stores Nothing in its
        ' property.
        If IsNothing(value) Then
            value = ""
        End If

        ' The value keeps its case and punctuation. Only the entity, the exact CRLF pair, tabs and
        ' lowercase "<br>" are removed, so a lone line feed or "<BR>" survives.
        value = value.Replace("&nbsp;", "")
        value = value.Replace(vbCrLf, "")
        value = value.Replace(Chr(9), "")
        value = value.Replace("<br>", "")
        value = value.Trim()

        Select Case attribute
            Case "date of death", "death date", "death"
                Me.DateOfDeath = value
            Case "performer aka", "aka"
                Me.AKA = value
            Case "gender"
                Me.Gender = value
            Case "birthday", "birthdate"
                Me.Birthday = value
            Case "astrology", "sign"
                Me.Astrology = value
            Case "birthplace"
                Me.Birthplace = value
            Case "years active"
                Me.YearsActive = value
            Case "website", "url", "homepage"
                Me.Website = value
            Case "ethnicity"
                Me.Ethnicity = value
            Case "nationality"
                Me.Nationality = value
            Case "hair color", "hair", "hair colors"
                Me.HairColor = value
            Case "height"
                Me.Height = value
            Case "weight"
                Me.Weight = value
            Case "measurements", "measurement"
                Me.Measurements = value
            Case "tattoos"
                Me.Tattoos = value
            Case "piercings"
                Me.Piercings = value
            Case "imdb", "imdb id", "imdb_id"
                Me.IMDB_ID = value
            Case "bio", "biography"
                Me.Biography = value
            Case "tmdb", "tmdb id", "tmdb_id"
                Me.TMDB_ID = value
        End Select
    End Sub

    ''' <summary>
    ''' Returns the trimmed text, or "N/A" when it is Nothing, blank, "no data" or "no known
    ''' aliases" in any letter case. For example, "  No Data " becomes "N/A" and " 5'6\" " becomes
    ''' "5'6\"".
    ''' </summary>
    Private Function NormalizeData(data As String) As String
        If IsNothing(data) Then data = ""
        data = data.Trim()
        Select Case LCase(data)
            Case "no data", ""
                data = "N/A"
            Case "no known aliases"
                data = "N/A"
        End Select
        Return data
    End Function

    ''' <summary>
    ''' Builds one block per field: the label line, the value line and a blank line. Tattoos comes
    ''' last, with no trailing line breaks.
    ''' </summary>
    Public Function GetActorDetail() As String
        Dim str As New StringBuilder()
        str.Append("Performer AKA:").Append(vbCrLf).Append(NormalizeData(Me.AKA)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Birthday:").Append(vbCrLf).Append(NormalizeData(Me.Birthday)).Append(vbCrLf).Append(vbCrLf)
        ' The Date Of Death block is written only when the raw value is non-blank. A value of "no
        ' data" still produces the block, shown as "N/A".
        If Me.DateOfDeath.Trim.Length > 0 Then str.Append("Date Of Death:").Append(vbCrLf).Append(NormalizeData(Me.DateOfDeath)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Astrology:").Append(vbCrLf).Append(NormalizeData(Me.Astrology)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Birthplace:").Append(vbCrLf).Append(NormalizeData(Me.Birthplace)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Years Active:").Append(vbCrLf).Append(NormalizeData(Me.YearsActive)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Website:").Append(vbCrLf).Append(NormalizeData(Me.Website)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Ethnicity:").Append(vbCrLf).Append(NormalizeData(Me.Ethnicity)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Nationality:").Append(vbCrLf).Append(NormalizeData(Me.Nationality)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Hair Color:").Append(vbCrLf).Append(NormalizeData(Me.HairColor)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Height:").Append(vbCrLf).Append(NormalizeData(Me.Height)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Weight:").Append(vbCrLf).Append(NormalizeData(Me.Weight)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Measurements:").Append(vbCrLf).Append(NormalizeData(Me.Measurements)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Piercings:").Append(vbCrLf).Append(NormalizeData(Me.Piercings)).Append(vbCrLf).Append(vbCrLf)
        str.Append("Tattoos:").Append(vbCrLf).Append(NormalizeData(Me.Tattoos))
        Return str.ToString
    End Function

    ''' <summary>
    ''' Every field except the name starts as "" rather than Nothing, so callers can read the
    ''' properties without null checks.
    ''' </summary>
    Public Sub New(__ActorName As String, __gender As Integer)
        _ActorName = __ActorName
        _AKA = ""
        ' A gender code of 1 gives "female" and 0 gives "". Any other number, such as 2 or -1,
        ' gives "male".
        _Gender = If(__gender = 1, "female", If(__gender = 0, "", "male"))
        _Birthday = ""
        _DateOfDeath = ""
        _Astrology = ""
        _Birthplace = ""
        _YearsActive = ""
        _Website = ""
        _Ethnicity = ""
        _Nationality = ""
        _HairColor = ""
        _Height = ""
        _Weight = ""
        _Measurements = ""
        _Tattoos = ""
        _Piercings = ""
        _IMDB_ID = ""
        _TMDB_ID = ""
        _biography = ""
    End Sub

    Public Property ActorName() As String
        Get
            Return _ActorName
        End Get
        Set(ByVal value As String)
            _ActorName = value
        End Set
    End Property

    Public Property AKA() As String
        Get
            Return _AKA
        End Get
        Set(ByVal value As String)
            _AKA = value
        End Set
    End Property

    Public Property Gender() As String
        Get
            Return _Gender
        End Get
        Set(ByVal value As String)
            _Gender = value
        End Set
    End Property

    Public Property Birthday() As String
        Get
            Return _Birthday
        End Get
        Set(ByVal value As String)
            _Birthday = value
        End Set
    End Property

    Public Property Astrology() As String
        Get
            Return _Astrology
        End Get
        Set(ByVal value As String)
            _Astrology = value
        End Set
    End Property

    Public Property Birthplace() As String
        Get
            Return _Birthplace
        End Get
        Set(ByVal value As String)
            _Birthplace = value
        End Set
    End Property

    Public Property YearsActive() As String
        Get
            Return _YearsActive
        End Get
        Set(ByVal value As String)
            _YearsActive = value
        End Set
    End Property

    Public Property Website() As String
        Get
            Return _Website
        End Get
        Set(ByVal value As String)
            _Website = value
        End Set
    End Property

    Public Property Ethnicity() As String
        Get
            Return _Ethnicity
        End Get
        Set(ByVal value As String)
            _Ethnicity = value
        End Set
    End Property

    Public Property Nationality() As String
        Get
            Return _Nationality
        End Get
        Set(ByVal value As String)
            _Nationality = value
        End Set
    End Property

    Public Property HairColor() As String
        Get
            Return _HairColor
        End Get
        Set(ByVal value As String)
            _HairColor = value
        End Set
    End Property

    Public Property Height() As String
        Get
            Return _Height
        End Get
        Set(ByVal value As String)
            _Height = value
        End Set
    End Property

    Public Property Weight() As String
        Get
            Return _Weight
        End Get
        Set(ByVal value As String)
            _Weight = value
        End Set
    End Property

    Public Property Measurements() As String
        Get
            Return _Measurements
        End Get
        Set(ByVal value As String)
            _Measurements = value
        End Set
    End Property

    Public Property Tattoos() As String
        Get
            Return _Tattoos
        End Get
        Set(ByVal value As String)
            _Tattoos = value
        End Set
    End Property

    Public Property Piercings() As String
        Get
            Return _Piercings
        End Get
        Set(ByVal value As String)
            _Piercings = value
        End Set
    End Property

    Public Property IMDB_ID() As String
        Get
            Return _IMDB_ID
        End Get
        Set(ByVal value As String)
            _IMDB_ID = value
        End Set
    End Property

    Public Property TMDB_ID() As String
        Get
            Return _TMDB_ID
        End Get
        Set(ByVal value As String)
            _TMDB_ID = value
        End Set
    End Property

    Public Property Biography() As String
        Get
            Return _biography
        End Get
        Set(ByVal value As String)
            _biography = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors turn Nothing into "", so this property, unlike the others, can never return
    ''' Nothing.
    ''' </summary>
    Public Property DateOfDeath() As String
        Get
            Return If(_DateOfDeath, "")
        End Get
        Set(ByVal value As String)
            _DateOfDeath = If(value, "")
        End Set
    End Property

End Class
