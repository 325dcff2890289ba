''' <summary>
''' Fuzzy matching used to rank folder names against typed search words.
''' </summary>
Public Class cFolderFilter
    Private Shared sw As Stopwatch

    Public Shared Debug As Boolean = False

    ''' <summary>
    ''' Enhanced Levenshtein Distance
    ''' </summary>
    ''' <param name="searchStringShort"></param>
    ''' <param name="BaseString"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Compares two strings and calculates the Levenshtein Distance, doesn't calculate a distance for the whole base string,
    ''' but for N substrings with the lenght of the search string.
    ''' <example>minimalLevenshteinDistance("filter", "air conditioning filters"): the standard distance of the two strings is 18.
    ''' Here "filter" is compared with every 6-character window ("air co", "ir con", ... "filter", "ilters") and the smallest distance, 0, is returned.</example>
    ''' <para>Levenstein distance below 3 is mostly a match, as well if the distance is 50% or less of the lenght of the search string.</para>
    ''' </remarks>
    Public Shared Function minimalLevenshteinDistance(ByVal searchStringShort As String, ByVal BaseString As String) As Integer
        ' A local stopwatch, separate from the shared one that each nested
        ' normalLevenshteinDistance call replaces.
        Dim sw As Stopwatch = Nothing

        If Debug = True Then
            cDebug.Debug("cLevenshteinDistance.enhancedLevenshtein.Start")
            sw = New Stopwatch
            sw.Start()

        End If

        Dim length_SearchString As Integer = searchStringShort.Length
        Dim length_BaseString As Integer = BaseString.Length


        'Search String is longer than base string, calculation using levenshtein distance algorithm is useless
        If length_SearchString >= length_BaseString Then
            If Debug = True Then
                cDebug.Debug("cLevenshteinDistance.enhancedLevenshtein: Normal Function LevenshteinDistance will be called, length of search string to long")
            End If
            Return normalLevenshteinDistance(searchStringShort, BaseString)
        End If

        'so let's run our enhanced levenshtein distance:
        'creating the amount of substrings
        'first calculate the max amount of relevant substrings
        Dim maxCountSubbstrings As Integer = length_BaseString - length_SearchString + 1

        Dim Strings(maxCountSubbstrings - 1) As String

        ' No window distance can exceed the search length, so the first window always replaces
        ' this start value.
        Dim minDistance As Integer = 1000
        For i As Integer = 0 To maxCountSubbstrings - 1
            Strings(i) = BaseString.Substring(i, length_SearchString)
            minDistance = Math.Min(minDistance, normalLevenshteinDistance(Strings(i), searchStringShort))
        Next


        If Debug = True Then
            sw.Stop()
            cDebug.Debug("cLevenshteinDistance.enhancedLevenshtein: MinDistance is " & minDistance)
            cDebug.Debug("cLevenshteinDistance.enhancedLevenshtein.End: duration of calculation was " & sw.ElapsedMilliseconds & " ms")
            sw = Nothing
        End If
        Return minDistance

    End Function

    ''' <summary>
    ''' Compares the two strings and uses the minimal levenshtein distance for every word of the search string. Returns the number of matched words
    ''' </summary>
    ''' <param name="searchStringShort"></param>
    ''' <param name="BaseString"></param>
    ''' <returns>0 = not a single match, 0+ Double number of "matched words"</returns>
    ''' <remarks></remarks>
    Public Shared Function enhancedLevenshteinRelative(ByVal searchStringShort As String, ByVal BaseString As String) As Single
        If BaseString.Length = 0 Or searchStringShort.Length = 0 Then
            Return 0
        End If

        ' An empty separator list splits on whitespace. Empty words from doubled, leading or
        ' trailing spaces are dropped; they would have distance 0, equal to their length, and so
        ' take the first branch below.
        Dim Searchwords() As String = searchStringShort.Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
        Dim distance As Single
        Dim totalScore As Single = 0

        For Each word In Searchwords
            distance = minimalLevenshteinDistance(word, BaseString)

            ' A word whose best window must change every character counts as no match, and the
            ' whole result becomes 0, so every word has to match.
            If distance = word.Length Then
                totalScore = 0
                Exit For
            ElseIf distance = 0 Then
                'exact match scores 1 plus the share of the word in the base string
                totalScore += 1 + word.Length / BaseString.Length
            Else
                ' Partial match, e.g. a 6-letter word at distance 2 in a 24-character name adds
                ' 4/24, about 0.17, while an exact match would add 1.25.
                totalScore += (word.Length - distance) / BaseString.Length
            End If

        Next
        Return totalScore
    End Function

    'Levenshtein Distance has been adopted from http://www.dotnetperls.com/levenshtein
    Public Shared Function normalLevenshteinDistance(ByVal s As String, ByVal t As String) As Integer
        'This function calculates the Levenshtein Distance of two strings.
        If Debug = True Then
            cDebug.Debug("cLevenshteinDistance.LevenshteinDistance.Start")
            sw = New Stopwatch
            sw.Start()
        End If

        Dim n As Integer = s.Length
        Dim m As Integer = t.Length

        Dim d(n + 1, m + 1) As Integer

        'verify string

        If n = 0 Then
            ' Distance to an empty string is the other string's length, e.g. ("", "abc") gives 3.
            Return m
        End If

        If m = 0 Then
            Return n
        End If

        Dim i As Integer
        Dim j As Integer
        Dim cost As Integer

        For i = 0 To n
            d(i, 0) = i
        Next

        For j = 0 To m
            d(0, j) = j
        Next

        ' d(i, j) holds the distance between the first i characters of s and the first j of t;
        ' characters are compared case-sensitively.
        For i = 1 To n
            For j = 1 To m
                If t(j - 1) = s(i - 1) Then
                    cost = 0
                Else
                    cost = 1
                End If

                'Calculate the minimum between deletion, insertion and substitution

                d(i, j) = System.Math.Min(
                          System.Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1),
                          d(i - 1, j - 1) + cost)
            Next
        Next

        If Debug = True Then
            sw.Stop()
            cDebug.Debug("cLevenshteinDistance.LevenshteinDistance: Distance between " & s & " and " & t & " is " & d(n, m))
            cDebug.Debug("cLevenshteinDistance.LevenshteinDistance.End: duration of calculation was " & sw.ElapsedMilliseconds & " ms")
            sw = Nothing
        End If
        Return d(n, m)

    End Function

End Class
