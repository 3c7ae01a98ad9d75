''' <summary>
''' Probability helpers for counts of successes. NormalDensity evaluates the normal approximation
''' with mean n·p and deviation sqrt(n·p·(1−p)), using total_mu as n and val as p.
''' BinomialProbability and PoissonProbability build their results from factorials computed as
''' Doubles.
''' </summary>
Public Class Distributions
    Public Function NormalDensity(ByVal val As Double, ByVal total_mu As Integer, ByVal total_sample As Integer) As Double
        Dim mu As Double
        Dim sigma As Double
        Dim part1 As Double
        Dim part2 As Double
        Dim result As Double

        mu = val * total_mu
        sigma = (total_mu * val * (1 - val)) ^ 0.5
        part1 = 1 / (Math.Sqrt(2 * 3.14159) * sigma)
        part2 = Math.Exp(-((total_sample - mu) ^ 2) / (2 * sigma * sigma))
        result = part1 * part2

        Return result
    End Function

    Public Function BinomialProbability(ByVal p As Double, ByVal N As Integer, ByVal K As Integer) As Double
        Dim NCK As Double
        Dim results As Double

        ' With p 0.5, N 2 and K 1: NCK is 2, and the result is 2 * 0.5 * 0.5 = 0.5.
        NCK = Factorial(N) / (Factorial(K) * Factorial(N - K))
        results = NCK * p ^ K * (1 - p) ^ (N - K)

        Return results
    End Function

    Public Function PoissonProbability(ByVal lamba As Double, ByVal N As Integer, ByVal K As Integer) As Double
        Dim val_e As Double = 2.71828
        Dim i As Integer
        Dim NFact As Double
        Dim lamba_N As Double

        ' The Poisson mean is N divided by lamba; N 100 and lamba 50 give 2, so K 0 yields e^-2,
        ' about 0.135.
        lamba_N = N / lamba

        NFact = 1
        For i = K To 1 Step -1
            NFact *= i
        Next

        PoissonProbability = val_e ^ (-lamba_N) * lamba_N ^ K / NFact
    End Function

    Private Function Factorial(ByVal start_val As Integer) As Double
        Dim i As Integer
        Dim result As Double

        ' Inputs of 1 or less return 1 because the loop does not run; the Double result becomes
        ' infinity above 170.
        result = 1
        For i = 2 To start_val
            result *= i
        Next

        Return result
    End Function


End Class
