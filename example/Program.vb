''' <summary>
''' Shows a machine number, reads a licence key from the console and prints what ValidateLicenseKey
''' returns for it.
''' </summary>
Module Program
    Sub Main()
        Dim HardwareID As String = CreateHardwareID("Example Timer", "10")
        Console.WriteLine("Machine number: " & HardwareID)
        Console.Write("Licence key: ")
        ' ReadLine gives Nothing at end of input, so an empty key is checked instead.
        Dim Key As String = If(Console.ReadLine(), "")
        Console.WriteLine(ValidateLicenseKey(Key, "ET", "EX", "10", "W", HardwareID))
    End Sub
End Module
