Namespace ctlDegText
    ''' <summary>
    ''' The longitude/latitude display of frmShow: a TextBox that shows Value as degrees, minutes to
    ''' the chosen precision and the hemisphere letter, "1°20.000' W".
    ''' </summary>
    Public Class ctlDegText
        Inherits TextBox

        Public Enum LatLonConstants
            Latitude
            Longitude
        End Enum

        ''' <summary>
        ''' The value is the number of decimals of the minutes.
        ''' </summary>
        Public Enum PrecisionConstants
            Thousandths = 3
        End Enum

        Private m_Value As Double
        Public Property LatLon As LatLonConstants
        Public Property Precision As PrecisionConstants = PrecisionConstants.Thousandths

        Public Property Value As Double
            Get
                Return m_Value
            End Get
            Set(ByVal v As Double)
                m_Value = v
                ' Minutes are rounded first, so 59.9999' carries into the next degree.
                Dim mins As Double = Math.Round(Math.Abs(v) * 60, Precision)
                Dim deg As Integer = Int(mins / 60)
                Dim hemi As String = IIf(LatLon = LatLonConstants.Latitude, IIf(v < 0, "S", "N"), IIf(v < 0, "W", "E"))
                Text = deg & "°" & (mins - deg * 60).ToString("00." & New String("0"c, Precision), Globalization.CultureInfo.InvariantCulture) & "' " & hemi
            End Set
        End Property
    End Class
End Namespace
