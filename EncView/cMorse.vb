''' <summary>
''' Converts a character into a sequence of marks, held as a Boolean array in which True prints as a
''' dash and False as a dot. The constructor fills a 65-row jagged table indexed by character code
''' minus the space code. Every lookup folds lowercase onto the uppercase range, pins codes outside
''' 32 to 96 to the table's ends, and reads one row. The indexed properties convert the character
''' passed in, while the parameterless text converts whatever was last stored through Value, so
''' Value must be set first or a space is converted.
''' </summary>
Public Class cMorse
    ''' <summary>
    ''' Character converted by the parameterless text; it starts as a space so text works before
    ''' Value is ever set.
    ''' </summary>
    Private m_value As Char = " "c

    Public Sub New()
        ' An upper bound of 64 gives 65 rows, one for each code from space (32) through grave
        ' accent (96), which covers every index the lookups can produce after folding and
        ' clamping.
        MorseTable = New Boolean(64)() {}
        ' An empty row means no pattern, so CodeA returns an empty array, Length returns 0 and
        ' text returns an empty string; row 64, where out-of-range codes land, is also empty.
        MorseTable(0) = New Boolean() {}
        MorseTable(1) = New Boolean() {}
        MorseTable(2) = New Boolean() {False, True, False, False, True, False}
        MorseTable(3) = New Boolean() {}
        MorseTable(4) = New Boolean() {False, False, False, True, False, False}
        MorseTable(5) = New Boolean() {}
        MorseTable(6) = New Boolean() {}
        MorseTable(7) = New Boolean() {False, True, True, True, True, False}
        MorseTable(8) = New Boolean() {True, False, True, True, False}
        MorseTable(9) = New Boolean() {True, False, True, True, False, True}
        MorseTable(10) = New Boolean() {}
        MorseTable(11) = New Boolean() {False, True, False, True, False}
        MorseTable(12) = New Boolean() {True, True, False, False, True, True}
        MorseTable(13) = New Boolean() {True, False, False, False, False, True}
        MorseTable(14) = New Boolean() {False, True, False, True, False, True}
        MorseTable(15) = New Boolean() {True, False, False, True, False}
        MorseTable(16) = New Boolean() {True, True, True, True, True}
        MorseTable(17) = New Boolean() {False, True, True, True, True}
        MorseTable(18) = New Boolean() {False, False, True, True, True}
        MorseTable(19) = New Boolean() {False, False, False, True, True}
        MorseTable(20) = New Boolean() {False, False, False, False, True}
        MorseTable(21) = New Boolean() {False, False, False, False, False}
        MorseTable(22) = New Boolean() {True, False, False, False, False}
        MorseTable(23) = New Boolean() {True, True, False, False, False}
        MorseTable(24) = New Boolean() {True, True, True, False, False}
        MorseTable(25) = New Boolean() {True, True, True, True, False}
        MorseTable(26) = New Boolean() {False, False, False, True, True, True}
        MorseTable(27) = New Boolean() {False, True, False, True, False, True}
        MorseTable(28) = New Boolean() {}
        MorseTable(29) = New Boolean() {False, True, True, True, False}
        MorseTable(30) = New Boolean() {}
        MorseTable(31) = New Boolean() {False, False, True, True, False, False}
        MorseTable(32) = New Boolean() {}
        MorseTable(33) = New Boolean() {False, True}
        MorseTable(34) = New Boolean() {True, False, False, False}
        MorseTable(35) = New Boolean() {True, False, True, False}
        MorseTable(36) = New Boolean() {True, False, False}
        MorseTable(37) = New Boolean() {False}
        MorseTable(38) = New Boolean() {False, False, True, False}
        MorseTable(39) = New Boolean() {True, True, False}
        MorseTable(40) = New Boolean() {False, False, False, False}
        MorseTable(41) = New Boolean() {False, False}
        MorseTable(42) = New Boolean() {False, True, True, True}
        MorseTable(43) = New Boolean() {True, False, True}
        MorseTable(44) = New Boolean() {False, True, False, False}
        MorseTable(45) = New Boolean() {True, True}
        MorseTable(46) = New Boolean() {True, False}
        MorseTable(47) = New Boolean() {True, True, True}
        MorseTable(48) = New Boolean() {False, True, True, False}
        MorseTable(49) = New Boolean() {True, True, False, True}
        MorseTable(50) = New Boolean() {False, True, False}
        MorseTable(51) = New Boolean() {False, False, False}
        MorseTable(52) = New Boolean() {True}
        MorseTable(53) = New Boolean() {False, False, True}
        MorseTable(54) = New Boolean() {False, False, False, True}
        MorseTable(55) = New Boolean() {False, True, True}
        MorseTable(56) = New Boolean() {True, False, False, True}
        MorseTable(57) = New Boolean() {True, False, True, True}
        MorseTable(58) = New Boolean() {True, True, False, False}
        MorseTable(59) = New Boolean() {}
        MorseTable(60) = New Boolean() {}
        MorseTable(61) = New Boolean() {}
        MorseTable(62) = New Boolean() {}
        MorseTable(63) = New Boolean() {False, False, True, True, False, True}
        MorseTable(64) = New Boolean() {}
    End Sub

    'Morse Table
    'valid characters from ' '(space) to '~', 33-126, 94-characters total
    Private MorseTable As Boolean()()

    ''' <summary>
    ''' This is the default property, so instance(c) returns the row itself rather than a copy, and
    ''' a caller writing into it changes every later lookup for that character.
    ''' </summary>
    Default ReadOnly Property CodeA(ByVal c As Char) As Boolean()
        Get
            Dim mc As Integer = Asc(c)
            ' Folding example: 'a' is 97, above 96, so it becomes 65 and reads the same row (33)
            ' as 'A'; '{' at 123 becomes 91.
            If mc > Asc("`"c) Then
                mc -= 32 'strip off shift from low alpha, to create upper case acsii code
            End If
            ' Only codes above 128 can still exceed 96 here, and they are pinned to 96, the empty
            ' row 64.
            If mc > Asc("`"c) Then  'control A-Z return error 
                mc = Asc("`"c)
            End If
            ' Codes below space, including control characters, are pinned to 32, so they read row
            ' 0 and the index never goes negative.
            If mc < Asc(" "c) Then   'control characters return error
                mc = Asc(" "c)
            End If

            ' After the clamps mc lies in 32..96, so the index always falls within 0..64.
            Return MorseTable(mc - Asc(" "c))
        End Get
    End Property

    ''' <summary>
    ''' Uses the same folding and clamping as CodeA but returns only the number of marks, for
    ''' example 0 for any character whose row is empty.
    ''' </summary>
    ReadOnly Property Length(ByVal c As Char) As Integer
        Get
            Dim mc As Integer = Asc(c)
            If mc > Asc("`"c) Then
                mc -= 32 'strip off shift from low alpha, to create upper case acsii code
            End If
            If mc > Asc("`"c) Then  'control A-Z return error 
                mc = Asc("`"c)
            End If
            If mc < Asc(" "c) Then   'control characters return error
                mc = Asc(" "c)
            End If
            Return MorseTable(mc - Asc(" "c)).Length
        End Get
    End Property

    ''' <summary>
    ''' Only the assigned character is kept, and the parameterless text reads it back.
    ''' </summary>
    Property Value(ByVal c As Char) As Char
        Get
            Return m_value
        End Get
        Set(ByVal value As Char)
            m_value = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the same mapping as the indexed text, but to the stored m_value instead of an
    ''' argument.
    ''' </summary>
    ReadOnly Property text() As String
        Get
            Dim mc As Integer = Asc(m_value)
            If mc > Asc("`"c) Then
                mc -= 32 'strip off shift from low alpha, to create upper case acsii code
            End If
            If mc > Asc("`"c) Then  'control A-Z return error 
                mc = Asc("`"c)
            End If
            If mc < Asc(" "c) Then   'control characters return error
                mc = Asc(" "c)
            End If
            Dim ts As String = ""
            ' Builds the string one mark at a time, so a row of False, True gives ".-", and an
            ' empty row leaves ts as "".
            For Each i As Boolean In MorseTable(mc - Asc(" "c))
                If i Then ts += "-" Else ts += "."
            Next i
            Return ts
        End Get
    End Property

    ''' <summary>
    ''' Converts the given character directly and neither reads nor changes the stored Value.
    ''' </summary>
    ReadOnly Property text(ByVal c As Char) As String
        Get
            Dim mc As Integer = Asc(c)
            If mc > Asc("`"c) Then
                mc -= 32 'strip off shift from low alpha, to create upper case acsii code
            End If
            If mc > Asc("`"c) Then  'control A-Z return error 
                mc = Asc("`"c)
            End If
            If mc < Asc(" "c) Then   'control characters return error
                mc = Asc(" "c)
            End If
            Dim ts As String = ""
            For Each i As Boolean In MorseTable(mc - Asc(" "c))
                If i Then ts += "-" Else ts += "."
            Next i
            Return ts
        End Get
    End Property
End Class
