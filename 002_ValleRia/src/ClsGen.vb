' Works out usage charges for a timed session and can log off or shut down the local machine
' through WMI. getOptionCost prices session time under one of three pricing options chosen by a
' string code. CalculatebandwithCost charges for downloaded megabytes above a free allowance that
' grows in fixed time blocks. The two shutdown overloads do not depend on each other or on the
' cost methods. They differ in binding: one is late-bound through a WMI moniker, and the other
' uses System.Management with flags supplied by the caller.
Imports System.Data.OleDb
Imports System.Management
Public Class ClsGen

    ''' <summary>
    ''' Returns a String, so numeric results are converted implicitly. Option "1" returns 0, and
    ''' any other option returns Nothing.
    ''' </summary>
    Public Function getOptionCost(ByVal str_Pricingoption As String, ByVal dbl_time As Double, ByVal dbl_firstMin As Double, ByVal dbl_firstCost As Double, ByVal dbl_fixedratecost As Double, ByVal dbl_fixedratemin As Double, ByVal dbldiscountSec As Double, ByVal r1A As Double, ByVal r1B As Double, ByVal r2A As Double, ByVal r2B As Double, ByVal r3A As Double, ByVal r3B As Double, ByVal r4A As Double, ByVal r4B As Double, ByVal r5A As Double, ByVal r5B As Double, ByVal r6A As Double, ByVal r6B As Double, ByVal optBFixedCost As Double, ByVal optBfixedMin As Double, ByVal optBDiscountSeconds As Double) As String

        Dim dblTimespent As Double

        ' Time is in minutes, because the discount is given in seconds and divided by 60 before it
        ' is subtracted. Example: time 10 and discount 30 give 9.5 minutes. With a first block of
        ' 5 minutes costing 2, and 1 per 3 further minutes, the charge is 2 + Ceiling(4.5 / 3) * 1
        ' = 4.
        If str_Pricingoption = "2" Then
            dblTimespent = dbl_time - (dbldiscountSec / 60)

            If dbl_time <= 0 Then
                Return (0)
            End If

            If dblTimespent <= 0 Then
                Return (0)
            End If

            If dblTimespent <= dbl_firstMin Then
                Return (dbl_firstCost)
            End If

            If dblTimespent > dbl_firstMin Then
                ' Any part of a rate block is charged as a whole block.
                Return (dbl_firstCost + Math.Ceiling((dblTimespent - dbl_firstMin) / dbl_fixedratemin) * dbl_fixedratecost)
            End If

        ElseIf str_Pricingoption = "3" Then

            ' Option 3 uses its own discount seconds and looks the charge up in six ascending
            ' bands, where each rA is the upper bound in minutes and each rB is that band's price.
            ' The bands only meet with no gaps when r1A through r6A are in increasing order.
            dblTimespent = dbl_time - (optBDiscountSeconds / 60)

            If dbl_time <= 0 Then
                Return (0)
            End If

            If dblTimespent <= 0 Then
                Return (0)
            End If

            ' Band prices are formatted to two decimals, but the overflow case beyond r6A returns
            ' an unformatted sum.
            If dblTimespent <= r1A Then
                Return (Format(r1B, "#0.00"))
            ElseIf dblTimespent > r1A And dblTimespent <= r2A Then
                Return (Format(r2B, "#0.00"))
            ElseIf dblTimespent > r2A And dblTimespent <= r3A Then
                Return (Format(r3B, "#0.00"))
            ElseIf dblTimespent > r3A And dblTimespent <= r4A Then
                Return (Format(r4B, "#0.00"))
            ElseIf dblTimespent > r4A And dblTimespent <= r5A Then
                Return (Format(r5B, "#0.00"))
            ElseIf dblTimespent > r5A And dblTimespent <= r6A Then
                Return (Format(r6B, "#0.00"))
            ElseIf dblTimespent > r6A Then
                ' Example: r6A 60, 70 minutes used and a block of 15 minutes give r6B + Ceiling(10
                ' / 15) * optBFixedCost = r6B + one block.
                Return (r6B + (Math.Ceiling((dblTimespent - r6A) / optBfixedMin) * optBFixedCost))
            End If

        ElseIf str_Pricingoption = "1" Then
            Return (0)

        End If

    End Function

    Public Function CalculatebandwithCost(ByVal dbl_TimeSpentbycustomer As Double, ByVal dbl_ActualBandwithbyCustomerMB As Double, ByVal dbl_AllowedfreedownloadBlockMin As Double, ByVal dbl_AllowedfreedownloadMB As Double, ByVal dbl_PenaltyChargeforExceeding As Double) As Double
        ' Rounding to one decimal first means 12.04 MB counts as 12 MB, while 12.06 MB becomes
        ' 12.1 and then 13 MB.
        dbl_ActualBandwithbyCustomerMB = Math.Round(dbl_ActualBandwithbyCustomerMB, 1)
        dbl_ActualBandwithbyCustomerMB = Math.Ceiling(dbl_ActualBandwithbyCustomerMB)
        Dim dblValloweddownload As Double, dblValdifference As Double, dblExist1 As Double, dblExist2 As Double
        ' Every started block of free minutes earns a full allowance. Example: 50 minutes with
        ' 30-minute blocks of 100 MB allow Ceiling(1.67) * 100 = 200 MB, so a use of 250 MB is
        ' charged 50 * penalty. A block length of 0 does not throw here, because this is Double
        ' division.
        dblValloweddownload = Math.Ceiling(Val(dbl_TimeSpentbycustomer) / Val(dbl_AllowedfreedownloadBlockMin)) * Val(dbl_AllowedfreedownloadMB)

        dblExist2 = Val(Format(dbl_ActualBandwithbyCustomerMB, "#0.0"))

        ' With no free block length there is no allowance, so every megabyte used is charged.
        If dbl_AllowedfreedownloadBlockMin = 0 Then
            dblExist1 = dblExist2 * Val(dbl_PenaltyChargeforExceeding)
            CalculatebandwithCost = dblExist1
            Exit Function
        End If

        If dblValloweddownload >= dblExist2 Then
            CalculatebandwithCost = 0
            Exit Function
        End If

        If dblValloweddownload < dblExist2 Then
            dblValdifference = dblExist2 - dblValloweddownload
            dblExist1 = dblValdifference * Val(dbl_PenaltyChargeforExceeding)
            CalculatebandwithCost = dblExist1
            Exit Function
        End If

    End Function

    Public Sub shutdown()
        Dim objService As Object
        Dim objItem As Object
        Dim objWMIService As Object
        Dim objItems As Object
        Dim intReturnValue As Single
        ' The moniker requests the Debug and Shutdown privileges, which Win32Shutdown needs.
        objWMIService = GetObject("Winmgmts:{impersonationLevel=impersonate,(Debug,Shutdown)}", Nothing)
        objItems = objWMIService.InstancesOf("Win32_OperatingSystem")
        For Each objItem In objItems
            objService = objItem
            ' Flags 0 with reserved 0 asks for a log off. Any non-zero return code shows a message
            ' for that instance.
            intReturnValue = objService.Win32Shutdown(0, 0)
            If intReturnValue <> 0 Then
                MsgBox("Error occurred!!!")
            End If
        Next
    End Sub

    Public Sub shutdown(ByVal parameter As String)
        Dim operatingSystem As ManagementClass = New ManagementClass("Win32_OperatingSystem")
        Dim result As ManagementBaseObject = Nothing

        operatingSystem.Get()

        ' Privileges must be enabled on the scope before the method is invoked, or the shutdown
        ' request can be refused.
        operatingSystem.Scope.Options.EnablePrivileges = True
        Dim methodParameters As ManagementBaseObject = operatingSystem.GetMethodParameters("Win32Shutdown")

        ' Flags = 0: Log off, 4: Forced Log Off ( = 0 + 4), 1: Shutdown, 5: Forced Shutdown( = 1 + 4)
        ' 2: Reboot, 6: Forced Reboot( = 2 + 4), 8: Power Off, 12: Forced Power Off( = 4 + 8)
        methodParameters("Flags") = parameter
        ' The result of each call is not checked, and End then terminates the whole application
        ' straight away.
        For Each instance As ManagementObject In operatingSystem.GetInstances
            result = instance.InvokeMethod("Win32Shutdown", methodParameters, Nothing)
        Next

        End
    End Sub

End Class
