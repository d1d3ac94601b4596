Option Strict On
Option Explicit On
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub ConvertData(ByVal Data As String, ByRef ValData As Boolean)

        ' ValData starts True and the checks below can only clear it. ValidData and DataFound are
        ' set regardless of the checks.
        ValData = True
        ValidData = True
        NoDataCNT = 0
        DataFound = True
        ' Data is a hex text frame read with 1-based Mid positions, up to position 116. Every
        ' field is stored even when a later check fails the frame.
        Version = CShort(valhex4(Mid(Data, 1, 4)))
        'Introduced in v133
        B1ADC = valhex4(Mid(Data, 5, 4))
        B2ADC = valhex4(Mid(Data, 9, 4))
        B3ADC = valhex4(Mid(Data, 13, 4))
        B4ADC = valhex4(Mid(Data, 17, 4))
        B5ADC = 0
        B6ADC = 0

        Debug1 = valhex2(Mid(Data, 23, 2))             'Debugging flags (Switches)
        LCELLS = CShort(valhex2(Mid(Data, 21, 2)))
        BattADC = valhex4(Mid(Data, 25, 4))
        PotADC = 0
        'Introduced in Version 134
        BP1PWM = valhex2(Mid(Data, 31, 2))
        BP2PWM = valhex2(Mid(Data, 29, 2))
        BP3PWM = valhex2(Mid(Data, 35, 2))
        BP4PWM = valhex2(Mid(Data, 33, 2))
        BP5PWM = 0
        BP6PWM = 0



        VoltsIN = CSng((valhex4(Mid(Data, 61, 4)) * HADC) / 1023)
        VoltsBatt = CSng((BattADC * HADC) / 1023)
        ' Full scale 1023 maps to 4.561 V. For example, 900 gives 4.013 V.
        B1Volts = CSng((B1ADC * BADCMult) / 1023)
        B2Volts = CSng((B2ADC * BADCMult) / 1023)
        B3Volts = CSng((B3ADC * BADCMult) / 1023)
        B4Volts = CSng((B4ADC * BADCMult) / 1023)
        B5Volts = CSng((B5ADC * BADCMult) / 1023)
        B6Volts = CSng((B6ADC * BADCMult) / 1023)

        AmpsADC = valhex4(Mid(Data, 37, 4))
        PWM = valhex4(Mid(Data, 41, 4))
        ' PWM readings above 2048 fail the frame.
        If PWM < 0 Or PWM > 2048 Then
            ValData = False
        End If
        Mode = CShort(valhex2(Mid(Data, 45, 2)))
        CELLS = CShort(valhex2(Mid(Data, 47, 2)))    'Check for unexpected CellCount
        ' Cell counts above 4 fail the frame.
        If CELLS < 0 Or CELLS > 4 Then
            ValData = False
        End If
        'Determine extected CellCount
        If Mode <> 4 Then
            Select Case True
                Case CELLS = 1
                    ' The 0.1 to 4.5 V window corresponds to cell ADC readings of about 23 to
                    ' 1009.
                    If B1Volts < 0.1 Or B1Volts > 4.5 Then
                        ValData = False
                    End If
                Case CELLS = 2
                    If B1Volts < 0.1 Or B1Volts > 4.5 Then
                        ValData = False
                    End If
                    If B2Volts < 0.1 Or B2Volts > 4.5 Then
                        ValData = False
                    End If
                Case CELLS = 3
                    If B1Volts < 0.1 Or B1Volts > 4.5 Then
                        ValData = False
                    End If
                    If B2Volts < 0.1 Or B2Volts > 4.5 Then
                        ValData = False
                    End If
                    If B3Volts < 0.1 Or B3Volts > 4.5 Then
                        ValData = False
                    End If
                Case CELLS = 4
                    If B1Volts < 0.1 Or B1Volts > 4.5 Then
                        ValData = False
                    End If
                    If B2Volts < 0.1 Or B2Volts > 4.5 Then
                        ValData = False
                    End If
                    If B3Volts < 0.1 Or B3Volts > 4.5 Then
                        ValData = False
                    End If
                    If B4Volts < 0.1 Or B4Volts > 4.5 Then
                        ValData = False
                    End If
            End Select
        End If

        ' The zeroing runs after the checks. Simple view in mode 4 then shows 0 V for every cell.
        If (Mode = 4 And ShowTechnical = False) Then
            B1Volts = 0
            B2Volts = 0
            B3Volts = 0
            B4Volts = 0
            B5Volts = 0
            B6Volts = 0
        End If
        ErrorCode = CShort(valhex2(Mid(Data, 51, 2)))        'Error Code
        CSET = valhex4(Mid(Data, 53, 4))               'Set Amps
        If CSET < 0 Or CSET > 1023 Then  'CSET Check
            ValData = False
        End If
        ChargeCycles = 0            'Obsolete, but backwards compatible
        LVinADC = valhex4(Mid(Data, 57, 4))
        ' Full scale 1023 maps to 24.15 V. For example, 500 gives 11.80 V.
        LVoltsIN = CSng((LVinADC * HADC) / 1023)
        HVinADC = valhex4(Mid(Data, 61, 4))
        HVoltsIN = CSng((HVinADC * HADC) / 1023)
        ' The 9 to 20 V window corresponds to input ADC readings of about 382 to 847.
        If LVoltsIN < 9 Or LVoltsIN > 20 Then
            ValData = False
        End If
        If HVoltsIN < 9 Or HVoltsIN > 20 Then
            ValData = False
        End If
        ' For example, CSET = 1023 gives 1023 * 624 / 102400 = 6.234.
        SetAmps = CSng((CSET * MaxAMPSDEC) / 102400)
        ShuntTempADC = valhex4(Mid(Data, 65, 4))       'Shunt Temperature A/D
        ChargeSEC = valhex4(Mid(Data, 69, 4))
        AH32_L = valhex4(Mid(Data, 81, 4))
        AH32_H = valhex4(Mid(Data, 85, 4))
        ' Joins two 16-bit words into one 32-bit count. For example, H=1 and L=0 gives 65536 /
        ' 360000 = 0.182.
        AmpHoursIN = CSng(((AH32_H * 65536) + AH32_L) / 360000)                    'Fuel Gauge
        CellAVG = valhex4(Mid(Data, 89, 4))            'Average cell reading
        VoltsCellAVG = CSng((CellAVG * BADCMult) / 1023)
        Fuel16 = valhex4(Mid(Data, 93, 4))
        ' Negative readings are clamped before the range check, so they never fail the frame.
        If Fuel16 < 0 Then
            Fuel16 = 0
        End If

        If Fuel16 < 0 Or Fuel16 > 1000 Then
            ValData = False
        End If
        ' Values above 1000 fail the frame and are then clamped, so Fuel16 always ends in the
        ' range 0 to 1000.
        If Fuel16 > 1000 Then
            Fuel16 = 1000
        End If

        StartFuel16 = valhex4(Mid(Data, 97, 4))       'Fuel Gauge adjusted Start Amp Hours
        If StartFuel16 < 0 Or StartFuel16 > 1000 Then
            ValData = False
        End If

        AvgAmpsADC = valhex4(Mid(Data, 101, 4))      'Amps Reading (Average)
        ' Technical view shows the instantaneous reading. Simple view shows the averaged one.
        If ShowTechnical Then
            Amps = CSng((AmpsADC * MaxAMPSDEC) / 102400)
        Else
            Amps = CSng((AvgAmpsADC * MaxAMPSDEC) / 102400)
        End If

        TFlashAddr = valhex4(Mid(Data, 105, 4))            'Last flash addr modified
        TFlashData = valhex4(Mid(Data, 109, 4))            'Last flash data modified (0-0xFFFF)
        ' Sign-extends the 16-bit value, so 65535 becomes -1 and 32768 becomes -32768.
        If TFlashData > 32767 Then
            TFlashData = -65536 + TFlashData
        End If

        ' Only addresses 4096 to 4351 are mirrored. The index is half the offset, so 4196 maps to
        ' 50. CInt rounds halves to even, so 4097 maps to 0 and 4099 maps to 2.
        If TFlashAddr >= 4096 And TFlashAddr <= 4096 + 255 Then
            'All FC26 addresses are incremented by 2 to allow for 32 bit processor
            TFlashAddr = CInt((TFlashAddr - 4096) / 2)

            '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!Fixes chg44s and 4s EEPROM bug - May need further code going past chg4s
            'Major Error: 4Sv1.0.1507.29512 (data can't be read 100% of the time)
            'Major Error: Chg44S (data can't be read 100% of the time)
            '2 Missing addresses caused by flash sharing EEPROM and PROG - Chg4s only
            '$7E4 and $47E8 colide with EEPROM and PROG Initial Function routine
            '$FC26 is the starting address of the EEPROM
            'The Initial routine of the PROG program sets memory addresses greater than $FC26 as all 1's to prevent
            'changes. $FC26 happens to be the first address for EEPROM in the Prog program, so without the following code
            '1. Anyone reading EEPROM data would stop on the first address, $FC26. Note that the Chg4s Prog has an
            'entirely different EEPROM. All EEPROM data is stream from the Rabbit when WRITECONFIG is sent.
            '2. Reading the EEPROM data from the Chg4s will give erroneous data and process back to CODE EEPROM data
            'as a result
            'One possible solution is to put complete valid EEPROM in another area of memory and have the Rabbit write to
            'it when requested. $FC26 is blank since  the first probable addr is $FC28. $FC26 = Hours, $FC27=Minutes
            'These are missing address. The values will be regenerated when the 4S reads the Config.txt
            If Version = 108 And TFlashAddr > 64 Then
                ' For Version 108, indexes above 64 move down by one, so 66 is stored at 65.
                TFlashAddr = TFlashAddr - 1
            End If

            ' EEPROM must already be dimensioned to at least index 127, or this write throws. The
            ' write happens whether or not the frame passed its checks.
            EEPROM(TFlashAddr) = TFlashData
        End If

        Dim paraHH As Boolean() = New Boolean(7) {}
        paraHH = hextobin(Mid(Data, 113, 2)) ' This is used to reduce the Chg set to 51% SOC since fuel gauge is reading 60% or more.

        ' Bits 3 and 4 come from the byte at 113. HighTemp comes from bit 7 of the byte at 115.
        ReduceAmps = paraHH(3)

        ColdWeather = paraHH(4)
        paraHH = hextobin(Mid(Data, 115, 2))
        HighTemp = paraHH(7)
        ' BadFrames2 counts failed frames. All fields, including the EEPROM mirror, have already
        ' been overwritten from this frame by this point.
        If ValData = False Then

            BadFrames2 = BadFrames2 + 1
        End If
    End Sub

End Class
