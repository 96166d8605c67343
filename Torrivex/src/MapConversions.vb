Imports System
Imports System.Math

Module MapConversions
    Private e100kLetters() As String = {"ABCDEFGH", "JKLMNPQR", "STUVWXYZ"}
    Private n100kLetters() As String = {"ABCDEFGHJKLMNPQRSTUV", "FGHJKLMNPQRSTUVABCDE"}

#Region "Math Section"

    Private Function ATanH(ByVal value As Double) As Double
        Return Log((1 / value + 1) / (1 / value - 1)) / 2
    End Function
    Private Function ASinH(ByVal value As Double) As Double
        ' inverse hyperbolic sine of value
        Return Log(value + Sqrt(value * value + 1))
    End Function
    Private Function ToRadians(ByVal DegreesNumber As Double) As Double
        Return DegreesNumber / (180 / PI)
    End Function
    Private Function ToDegrees(ByVal RadiansNumber As Double) As Double
        Return RadiansNumber * (180 / PI)
    End Function

#End Region


    Public Function ConvertLatLongToMGRS(ByVal Latitude As Double, ByVal Longitude As Double) As String
        Dim utm As UTM = ConvertLatLongToUTM(Latitude, Longitude)
        Return ConvertUTMtoMGRS(Latitude, utm)
    End Function

    Private Function ConvertLatLongToUTM(ByVal Latitude As Double, ByVal Longitude As Double) As UTM

        Dim a                     ' Radius at the equator
        Dim f                     ' Flattening
        Dim k0                    ' Scale factor on the central meridian
        Dim FalseEasting As Object = 500000.0 ' False Easting for UTM projection
        Dim FalseNorthing As Object = 10000000.0 ' False Northing for S hemisphere
        Dim Zone As Integer
        Dim HemisphereLetter As String
        Dim CentralMeridian As Double ' Longitude of the central meridian
        Dim LatitudeRad
        Dim Lambda                ' Longitude - CentralMeridian
        Dim Ecc                   ' Eccentricity
        Dim N                     ' Third flattening
        Dim N2
        Dim N3
        Dim N4
        Dim N5
        Dim N6
        Dim CosLambda
        Dim SinLambda
        Dim TanLambda
        Dim Sigma
        Dim TauPrime
        Dim XiPrime As Double
        Dim EtaPrime
        Dim RectifyingRadius
        Dim Xi As Double
        Dim Eta
        Dim Easting
        Dim Northing
        Dim MuH
        Dim MuHH
        Dim GammaPrime
        Dim GammaDoublePrime
        Dim SinLat
        Dim KPrime
        Dim KDoublePrime
        Dim PointScale
        Dim RoundedGamma
        Dim RoundedScale

        Zone = Floor((Longitude + 180.0) / 6) + 1

        CentralMeridian = ToRadians((Zone - 1) * 6 - 180 + 3) 'Make sure CM is central within zone

        ' Special Zone for Norway
        Dim ltr As String = "CDEFGHJKLMNPQRSTUVWXX"
        Dim Letter As String = ltr.Substring(Floor((Latitude / 8.0) + 10), 1)
        If Zone = 31 And Letter = "V" And Longitude >= 3 Then
            Zone += 1
            CentralMeridian = CentralMeridian + ToRadians(6)
        End If
        If Zone = 32 And Letter = "X" And Longitude < 9 Then
            Zone -= 1
            CentralMeridian = CentralMeridian - ToRadians(6)
        End If
        If Zone = 32 And Letter = "X" And Longitude >= 9 Then
            Zone += 1
            CentralMeridian = CentralMeridian + ToRadians(6)
        End If
        If Zone = 34 And Letter = "X" And Longitude < 21 Then
            Zone -= 1
            CentralMeridian = CentralMeridian - ToRadians(6)
        End If
        If Zone = 34 And Letter = "X" And Longitude >= 21 Then
            Zone += 1
            CentralMeridian = CentralMeridian + ToRadians(6)
        End If
        If Zone = 36 And Letter = "X" And Longitude < 33 Then
            Zone -= 1
            CentralMeridian = CentralMeridian - ToRadians(6)
        End If
        If Zone = 36 And Letter = "X" And Longitude >= 33 Then
            Zone += 1
            CentralMeridian = CentralMeridian + ToRadians(6)
        End If

        LatitudeRad = ToRadians(Latitude)
        Lambda = ToRadians(Longitude) - CentralMeridian

        a = 6378137
        f = 0.0033528106647474805
        k0 = 0.9996

        ' Forward Equations
        Ecc = Sqrt(f * (2 - f))
        N = f / (2 - f)
        N2 = N * N
        N3 = N * N2
        N4 = N * N3
        N5 = N * N4
        N6 = N * N5
        CosLambda = Cos(Lambda)
        SinLambda = Sin(Lambda)
        TanLambda = Tan(Lambda)
        Dim Gamma
        Dim Tau As Object = Tan(LatitudeRad)
        Sigma = Sinh(Ecc * ATanH(Ecc * Tau / Sqrt(1 + Tau * Tau)))
        TauPrime = Tau * Sqrt(1 + Sigma * Sigma) - Sigma * Sqrt(1 + Tau * Tau)
        XiPrime = Atan2(TauPrime, CosLambda)
        EtaPrime = ASinH(SinLambda / Sqrt(TauPrime * TauPrime + CosLambda * CosLambda))
        RectifyingRadius = a / (1 + N) * (1 + 1 / 4 * N2 + 1 / 64 * N4 + 1 / 256 * N6)

        Dim J As Double() = {0,
                          1 / 2 * N - 2 / 3 * N2 + 5 / 16 * N3 + 41 / 180 * N4 - 127 / 288 * N5 + 0.20875661375661375 * N6,
                          13 / 48 * N2 - 3 / 5 * N3 + 557 / 1440 * N4 + 281 / 630 * N5 - 1.0248393063822752 * N6,
                          61 / 240 * N3 - 103 / 140 * N4 + 15061 / 26880 * N5 + 0.9237378747795415 * N6,
                          49561 / 161280 * N4 - 179 / 168 * N5 + 0.9096203979276896 * N6,
                          34729 / 80640 * N5 - 1.713007555715889 * N6,
                          0.6650675310896665 * N6}

        Xi = XiPrime
        For Number As Integer = 1 To 6
            Xi += J(Number) * Sin(2 * Number * XiPrime) * Cosh(2 * Number * EtaPrime)
        Next

        Eta = EtaPrime
        For Number As Integer = 1 To 6
            Eta += J(Number) * Cos(2 * Number * XiPrime) * Sinh(2 * Number * EtaPrime)
        Next

        Easting = k0 * RectifyingRadius * Eta
        Northing = k0 * RectifyingRadius * Xi

        MuH = 1
        For mu As Integer = 1 To 6
            MuH += 2 * mu * J(mu) * Cos(2 * mu * XiPrime) * Cosh(2 * mu * EtaPrime)
        Next
        MuHH = 0
        For mu As Integer = 1 To 6
            MuHH += 2 * mu * J(mu) * Sin(2 * mu * XiPrime) * Sinh(2 * mu * EtaPrime)
        Next
        GammaPrime = Atan(TauPrime / Sqrt(1 + TauPrime * TauPrime) * TanLambda)
        GammaDoublePrime = Atan2(MuHH, MuH)
        Gamma = GammaPrime + GammaDoublePrime

        SinLat = Sin(LatitudeRad)
        KPrime = Sqrt(1 - Ecc * Ecc * SinLat * SinLat) * Sqrt(1 + Tau * Tau) / Sqrt(TauPrime * TauPrime + CosLambda * CosLambda)
        KDoublePrime = RectifyingRadius / a * Sqrt(MuH * MuH + MuHH * MuHH)
        PointScale = k0 * KPrime * KDoublePrime

        Easting = Easting + FalseEasting
        If Northing < 0 Then
            Northing = Northing + FalseNorthing
        End If

        Easting = Round(Easting, 6)
        Northing = Round(Northing, 6)
        RoundedGamma = Round(ToDegrees(Gamma), 9)
        RoundedScale = Round(PointScale, 12)

        If (Latitude >= 0.0) Then
            HemisphereLetter = "N"
        Else
            HemisphereLetter = "S"
        End If
        ConvertLatLongToUTM = New UTM(Zone, HemisphereLetter,
                            Easting, Northing, RoundedGamma, RoundedScale)
    End Function

    Private Function ConvertUTMtoMGRS(ByVal Latitude As Double, ByVal utm As UTM) As String


        Dim ltr As String = "CDEFGHJKLMNPQRSTUVWXX"
        Dim Letter As Object = ltr.Substring(Floor((Latitude / 8.0) + 10), 1)

        Dim easting100kNumber As Object = Floor((utm.Easting) / 100000)
        Dim easting100kLetter As Object = e100kLetters((utm.zone - 1) Mod 3).Substring((easting100kNumber - 1), 1)

        Dim Northing100kNumber As Object = Floor((utm.Northing) / 100000) Mod 20
        Dim Northing100kLetter As Object = n100kLetters((utm.zone - 1) Mod 2).Substring(Northing100kNumber, 1)

        Dim easting5digit As Integer = CInt(Floor(utm.Easting Mod 100000))
        Dim northing5digit As Integer = CInt(Floor(utm.Northing Mod 100000))
        easting5digit = Convert.ToInt32(Math.Round(easting5digit, 6))
        northing5digit = Convert.ToInt32(Math.Round(northing5digit, 6))

        ConvertUTMtoMGRS = utm.zone & Letter & easting100kLetter & Northing100kLetter & easting5digit.ToString("D5") & northing5digit.ToString("D5")

    End Function
End Module
