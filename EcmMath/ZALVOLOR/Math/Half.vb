Namespace ZALVOLOR.Math

    ''' <summary>
    ''' A 16-bit IEEE 754 half-precision number, the form in which the motor stores its airflow
    ''' constants (the half times 2^15).
    ''' </summary>
    Public Structure Half

        Private ReadOnly m_Bits As UShort

        ''' <summary>The largest finite half, 65504.</summary>
        Public Shared ReadOnly MaxValue As Half = ToHalf(&H7BFFUS)

        Private Sub New(ByVal bits As UShort)
            m_Bits = bits
        End Sub

        ''' <summary>The half whose bit pattern is <paramref name="bits"/>.</summary>
        Public Shared Function ToHalf(ByVal bits As UShort) As Half
            Return New Half(bits)
        End Function

        ''' <summary>The bit pattern of <paramref name="value"/>.</summary>
        Public Shared Function GetBits(ByVal value As Half) As UShort
            Return value.m_Bits
        End Function

        ''' <summary>Rounds to the nearest half, ties to even; beyond the range gives infinity.</summary>
        Friend Shared Function FromDouble(ByVal value As Double) As Half
            If Double.IsNaN(value) Then Return New Half(&H7E00US)
            Dim sign As UShort = If(value < 0 OrElse (value = 0 AndAlso Double.IsNegativeInfinity(1 / value)), &H8000US, 0US)
            Dim a As Double = System.Math.Abs(value)
            If a >= 65520 Then Return New Half(sign Or &H7C00US)
            ' Exponent of a; below 2^-14 the half is subnormal with a fixed step of 2^-24.
            Dim e As Integer = If(a < 2 ^ -14, -14, CInt((BitConverter.DoubleToInt64Bits(a) >> 52) And &H7FF) - 1023)
            Dim m As Integer = CInt(System.Math.Round(a / 2 ^ (e - 10), MidpointRounding.ToEven))
            If a < 2 ^ -14 Then Return New Half(sign Or CUShort(m))
            If m = 2048 Then m = 1024 : e += 1
            Return New Half(sign Or CUShort(((e + 15) << 10) Or (m - 1024)))
        End Function

        Public Shared Widening Operator CType(ByVal value As Half) As Double
            Dim exponent As Integer = (value.m_Bits >> 10) And &H1F
            Dim mantissa As Integer = value.m_Bits And &H3FF
            Dim result As Double
            If exponent = 0 Then
                result = mantissa * 2 ^ -24
            ElseIf exponent = 31 Then
                result = If(mantissa = 0, Double.PositiveInfinity, Double.NaN)
            Else
                result = (1024 + mantissa) * 2 ^ (exponent - 25)
            End If
            Return If((value.m_Bits And &H8000) <> 0, -result, result)
        End Operator

        Public Shared Operator -(ByVal value As Half) As Half
            Return New Half(value.m_Bits Xor &H8000US)
        End Operator

        Public Overrides Function ToString() As String
            Return CDbl(Me).ToString()
        End Function

    End Structure

End Namespace
