// Sorts the file named on the command line in place with the stand-in SortSol control, printing
// SORTSOLXLib's SortPercentage and FinishedSort events as they come.
using System;
using System.IO;
using System.Runtime.InteropServices;
using SORTSOLXLib;

class Program {
    static void Main(string[] args) {
        var control = new AxSORTSOLXLib.SortSolControl();
        var names = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(_DSortSolEvents_Event), typeof(ComEventInterfaceAttribute));
        var events = (_DSortSolEvents_Event)Activator.CreateInstance(names.EventProvider, control);
        events.SortPercentage += p => Console.WriteLine("SortPercentage " + p);
        events.FinishedSort += () => Console.WriteLine("FinishedSort");

        string profile = Path.GetTempFileName();
        File.WriteAllText(profile, "InputFile(" + args[0] + ") OutputFile(" + args[0] + ") KEY(Generic,ASC,1,0,0) FILTER(DUPLICATES,RECORD)");
        control.LoadProfile(profile);
        File.Delete(profile);
        control.Sort();
        int lo = 0, hi = 0;
        control.StatsRecordsFiltered(ref lo, ref hi);
        Console.WriteLine(lo + " duplicates filtered");
    }
}
