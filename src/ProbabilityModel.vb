''' <summary>
''' Estimates, for six candidates numbered 1 to 6, how likely each one is to have produced the
''' observed counts, as percentages that sum to 100. The caller first fills the public count fields:
''' games, BIG and REG counts, and role counts. The Get methods then read those fields and build a
''' fresh six-entry list, with candidate 1 at list index 0. The bonus estimates multiply a
''' per-candidate likelihood and divide by the sum over all six, and the symbol estimate does the
''' same with densities from the Distributions helper.
''' </summary>
Public Class ProbabilityModel

    Public _bigCount As Double
    Public _regCount As Double

    Public _bValue As Double
    Public _cValue As Double

    Public _gameCount, _bonusTotal, _averageOutput, _payoutRate, _coinsInserted As Double

    ''' <summary>
    ''' Each rate table holds the N of a one-in-N chance per game; index 0 is a placeholder so that
    ''' indices 1 to 6 line up with the candidates.
    ''' </summary>
    Public _bigRates(), _regRates(), _bRates(), _cRates() As Double

    Private _distributions As Distributions

    Public Sub New()

        _bigRates = New Double() {0, 287.43, 282.48, 282.48, 273.06, 273.06, 268.59}
        _regRates = New Double() {0, 455.11, 442.81, 348.59, 321.25, 268.59, 268.59}
        _bRates = New Double() {0, 6.489, 6.489, 6.489, 6.489, 6.489, 6.183}
        _cRates = New Double() {0, 33.574, 33.574, 33.369, 33.233, 33.032, 33.032}

        _distributions = New Distributions

    End Sub

    ' *
    ' * BB確率 計算
    ' *
    Public Function GetBigProbabilities() As ArrayList

        Dim i As Integer

        Dim probs(6) As Double

        Dim total As Double

        Dim result As New ArrayList

        ' Results are built only up to 10000 games; above that no branch returns, so the caller
        ' receives Nothing.
        If _gameCount > 10000 Then
        Else

            '// 初期化
            For i = 1 To 6

                probs(i) = 1

            Next i

            For i = 1 To 6

                ' Likelihood of _bigCount hits in _gameCount games at chance p = 1/rate is
                ' (1-p)^misses × p^hits, without the binomial coefficient, which is equal for all
                ' six and cancels in the normalisation below.
                probs(i) = probs(i) * (((1 - 1 / _bigRates(i)) ^ (_gameCount - _bigCount)) * ((1 / _bigRates(i)) ^ (_bigCount)))

            Next i

            '// 配列合算
            total = 0

            For i = 1 To 6

                total = total + probs(i)

            Next i

            '// 確率換算
            For i = 1 To 6

                ' Dividing by the sum turns the six values into percentages; for example, raw
                ' values 2, 1, 1, 0, 0, 0 become 50, 25, 25, 0, 0, 0.
                probs(i) = probs(i) / total * 100

            Next i

            '// 配列に格納してリターンする

            result.Clear()

            For i = 1 To 6

                Call result.Add(probs(i))

            Next i

            Return result


        End If

    End Function

    '// 確率配列を返す
    Public Function GetRegProbabilities() As ArrayList

        Dim i As Integer
        Dim probs(6) As Double
        Dim total As Double
        Dim result As New ArrayList

        If _gameCount > 10000 Then
        Else

            '// 初期化
            For i = 1 To 6

                probs(i) = 1

            Next i

            For i = 1 To 6

                ' Same likelihood as the BIG estimate, but with the REG table and the REG count.
                probs(i) = probs(i) * (((1 - 1 / _regRates(i)) ^ (_gameCount - _regCount)) * ((1 / _regRates(i)) ^ (_regCount)))

            Next i


            '// 配列合算
            total = 0

            For i = 1 To 6
                total = total + probs(i)
            Next i

            '// 確率換算
            For i = 1 To 6

                probs(i) = probs(i) / total * 100

            Next i

            '// 配列に格納してリターンする

            result.Clear()

            For i = 1 To 6

                Call result.Add(probs(i))

            Next i

            Return result

        End If


    End Function

    '// 確率配列を返す
    Public Function GetCombinedProbabilities() As ArrayList

        Dim i As Integer
        Dim probs(6) As Double
        Dim total As Double
        Dim result As New ArrayList

        If _gameCount > 10000 Then
        Else

            '// 初期化
            For i = 1 To 6

                probs(i) = 1

            Next i

            For i = 1 To 6

                probs(i) = probs(i) * (((1 - 1 / _bigRates(i)) ^ (_gameCount - _bigCount)) * ((1 / _bigRates(i)) ^ (_bigCount)))
                ' Multiplying both likelihoods treats BIG and REG hits as independent, so a
                ' candidate scores high only if it fits both counts.
                probs(i) = probs(i) * (((1 - 1 / _regRates(i)) ^ (_gameCount - _regCount)) * ((1 / _regRates(i)) ^ (_regCount)))

            Next i

            '// 配列合算
            total = 0
            For i = 1 To 6

                total = total + probs(i)

            Next i

            '// 確率換算
            For i = 1 To 6

                probs(i) = probs(i) / total * 100

            Next i

            '// 配列に格納してリターンする

            result.Clear()

            For i = 1 To 6

                Call result.Add(probs(i))

            Next i

            Return result

        End If


    End Function

    ''' <summary>
    ''' Raises value to a whole exponent by repeated multiplication; an exponent of 0 or less gives
    ''' 1.
    ''' </summary>
    Private Function Power(ByVal value As Double, ByVal exponent As Integer) As Double

        Dim i As Integer

        Dim result As Double

        result = 1

        For i = 1 To exponent

            result = result * value

        Next i

        Power = result

    End Function

    ''' <summary>
    ''' Normalises the densities for the B or C rate table into percentages, like the bonus
    ''' estimates. Any other kind leaves every density and the total at zero, so each entry comes
    ''' out as 0/0, which is NaN.
    ''' </summary>
    Public Function GetSymbolProbabilities(ByVal kind As String, ByVal games As Integer, ByVal hits As Integer) As ArrayList

        Dim i As Integer

        Dim rate, total As Double

        Dim densities(6) As Double

        Dim result As New ArrayList

        Select Case kind

            Case "B"

                total = 0

                For i = 1 To 6
                    rate = 1 / _bRates(i)
                    densities(i) = _distributions.NormalDensity(rate, games, hits)
                    total = total + densities(i)
                Next i

            Case "C"

                total = 0

                For i = 1 To 6
                    rate = 1 / _cRates(i)
                    densities(i) = _distributions.NormalDensity(rate, games, hits)
                    total = total + densities(i)
                Next i

        End Select

        For i = 1 To 6

            result.Add(densities(i) * 100 / total)

        Next i

        Return result

    End Function

End Class
