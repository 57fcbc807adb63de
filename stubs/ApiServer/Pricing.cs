// Stand-in for the outside web services (stubs/ApiServer): how a quote is computed from the request —
// the billable weight (real or volumetric, L×W×H/5000) and the distance between the two zip codes.
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace ApiServer
{
    /// <summary>A carrier service's tariff: fixed part, price per billable kg, transit days.</summary>
    public sealed class Tariff
    {
        public string Code;
        public string Name;
        public double Base;
        public double PerKg;
        public int Days;

        public Tariff(string code, string name, double @base, double perKg, int days)
        {
            Code = code; Name = name; Base = @base; PerKg = perKg; Days = days;
        }
    }

    public static class Pricing
    {
        public const double IvaRate = 0.16;

        /// <summary>A Mexican zip code: five digits, not starting with 00.</summary>
        public static bool ValidZip(string zip) =>
            zip != null && Regex.IsMatch(zip.Trim(), @"^\d{5}$") && !zip.Trim().StartsWith("00");

        /// <summary>Zone 1 (same area) … 8 (far apart), from the distance between the zip codes'
        /// first two digits (the state area in Mexican zip codes).</summary>
        public static int Zone(string fromZip, string toZip)
        {
            var a = int.Parse(fromZip.Trim().Substring(0, 2));
            var b = int.Parse(toZip.Trim().Substring(0, 2));
            return 1 + Math.Min(7, Math.Abs(a - b) / 12);
        }

        /// <summary>The larger of the real and the volumetric weight (cm, kg), rounded up to 0.5 kg.</summary>
        public static double Billable(double weightKg, double length, double width, double height)
        {
            var vol = length * width * height / 5000.0;
            var w = Math.Max(Math.Max(weightKg, vol), 0.5);
            return Math.Ceiling(w * 2) / 2;
        }

        /// <summary>The price without tax of a tariff for a package between two zip codes.</summary>
        public static double Price(Tariff t, double billableKg, int zone) =>
            Math.Round(t.Base + t.PerKg * billableKg * (1 + 0.15 * (zone - 1)), 2);

        public static int Days(Tariff t, int zone) => t.Days + (zone - 1) / 3;

        public static double WithIva(double net) => Math.Round(net * (1 + IvaRate), 2);

        /// <summary>Reads a number sent as a JSON number or text ("12.5"); null or junk gives 0.</summary>
        public static double Num(object value)
        {
            if (value == null) return 0;
            double.TryParse(value.ToString().Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out var d);
            return d;
        }
    }
}
