// Stand-in for the sevDTA library's DTA class: checks a German IBAN (through IbanNet) and whether
// a BIC belongs to its bank code, using the bank code file blz.csv beside the assembly (one
// "BLZ;BIC;Name;Ort" line per bank).
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using IbanNet;

namespace sevSoft
{
    public partial class DTA
    {
        private static List<string[]> banks;

        public DTA() { }

        // The library's key is taken and not checked: the stand-in has no licensed parts.
        public DTA(string licenseKey) { }

        // The BIC of the IBAN's bank, found by the last IBANIsValid; empty when unknown.
        public string ExpectedBIC { get; private set; } = "";

        // True when the IBAN is valid and the BIC is its bank's (an empty BIC, or a bank the file
        // does not know, leaves the BIC unchecked).
        public bool IBANIsValid(string iban, string bic)
        {
            ExpectedBIC = "";
            iban = (iban ?? "").Replace(" ", "").ToUpperInvariant();
            if (!new IbanValidator().Validate(iban).IsValid) return false;
            if (iban.StartsWith("DE", StringComparison.Ordinal))
            {
                string[] bank = FindBank(iban.Substring(4, 8));
                if (bank != null) ExpectedBIC = bank[1];
            }
            bic = (bic ?? "").Trim().ToUpperInvariant();
            return bic == "" || ExpectedBIC == "" || SameBic(bic, ExpectedBIC);
        }

        internal static bool SameBic(string a, string b) =>
            a != "" && b != "" && (a == b || a.Length >= 8 && b.Length >= 8 && a.Substring(0, 8) == b.Substring(0, 8)
                                              && (a.Length == 8 || a.EndsWith("XXX") || b.Length == 8 || b.EndsWith("XXX")));

        // The line of a bank code (8 digits) or a BIC; null when the file has none.
        internal static string[] FindBank(string key)
        {
            if (banks == null)
            {
                var list = new List<string[]>();
                // CodeBase, not Location: a test runner may load a shadow copy.
                string file = Path.Combine(Path.GetDirectoryName(new Uri(typeof(DTA).Assembly.CodeBase).LocalPath), "blz.csv");
                if (File.Exists(file))
                    foreach (string line in File.ReadAllLines(file, Encoding.UTF8))
                    {
                        string[] parts = line.Split(';');
                        if (parts.Length >= 4 && parts[0] != "BLZ") list.Add(parts);
                    }
                banks = list;
            }
            key = (key ?? "").Trim().ToUpperInvariant();
            foreach (string[] bank in banks)
                if (bank[0] == key || SameBic(key, bank[1])) return bank;
            return null;
        }
    }
}
