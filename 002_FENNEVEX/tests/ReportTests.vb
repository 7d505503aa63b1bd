Imports System.Globalization
Imports System.Threading

''' <summary>The report of this program, which runs in the machine's own culture.</summary>
Public Class ReportTests

    <Fact>
    Public Sub TheReportDateHasTheMonthNameOnADayFirstMachine()
        Using program = Start()
            Dim display = Window(program).MainDisplay1
            Dim info = program.Get(Function()
                                       Dim culture = Thread.CurrentThread.CurrentCulture
                                       ' The culture is switched to German on the thread running
                                       ' the call and restored in Finally, so only
                                       ' printUserInformation sees a day-first culture.
                                       Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
                                       Try
                                           Return display.printUserInformation()
                                       Finally
                                           Thread.CurrentThread.CurrentCulture = culture
                                       End Try
                                   End Function)
            Dim today = Date.Today
            ' The expected date uses the invariant English month abbreviation in capitals, e.g.
            ' month 3 gives MAR, then the unpadded day and the four-digit year.
            Dim month = CultureInfo.InvariantCulture.DateTimeFormat.GetAbbreviatedMonthName(today.Month).ToUpper()
            Assert.Matches("Report Date:\s+" & month & " " & today.Day & ", " & today.Year, CStr(info))
        End Using
    End Sub
End Class
