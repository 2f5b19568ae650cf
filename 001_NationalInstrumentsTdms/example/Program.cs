/*
 * Runs the library end to end on the path given as the first argument, or "example.tdms" when none
 * is given. A licence failure becomes exit code 1, while any other exception still propagates out
 * of Main.
 */
using System;
using System.ComponentModel;
using NationalInstruments.Tdms;

// Creates a TDMS file with one group and one channel, appends values, saves, reads them back and prints them.
internal static class Program
{
    private static int Main(string[] args)
    {
        string path = args.Length > 0 ? args[0] : "example.tdms";
        try
        {
            using (TdmsFile file = new TdmsFile(path, new TdmsFileOptions(TdmsFileFormat.Version20)))
            {
                TdmsChannelGroup group = file.AddChannelGroup("Measurements");
                TdmsChannel channel = group.AddChannel("Voltage", TdmsDataType.Double, "Phase L1", "V");
                channel.AppendData(new double[] { 229.8, 230.1, 230.4 });
                file.Save();
                // The values are read back through the same channel object after Save, without
                // reopening the file.
                foreach (double value in channel.GetData<double>())
                    Console.WriteLine("{0}/{1}: {2} {3}", group.Name, channel.Name, value, channel.UnitString);
            }
            return 0;
        }
        catch (LicenseException e)
        {
            Console.WriteLine("Licence check: " + e.Message);
            // Exit code 1 separates a licence failure from a normal run, which returns 0.
            return 1;
        }
    }
}
