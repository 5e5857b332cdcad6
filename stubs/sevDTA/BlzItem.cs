// Stand-in for the sevDTA library's BlzItem: one bank found by bank code or BIC in blz.csv, and
// the German IBAN of an account at that bank.
using System.Linq;
using System.Numerics;
using IbanNet;

namespace sevSoft
{
    public partial class DTA
    {
        public class BlzItem
        {
            public BlzItem(string blzOrBic)
            {
                string[] bank = FindBank(blzOrBic);
                if (bank == null) { ErrCode = 1; return; }
                Blz = bank[0];
                BIC = bank[1];
                Name = bank[2];
                Institut = bank[2];
                Ort = bank[3];
                IsValid = true;
            }

            public bool IsValid { get; private set; }
            public string Blz { get; private set; } = "";
            public string BIC { get; private set; } = "";
            public string Name { get; private set; } = "";
            public string Institut { get; private set; } = "";
            public string Ort { get; private set; } = "";
            public string IBAN { get; private set; } = "";
            // 0: no error; 1: bank code or BIC unknown; 2: account number not usable.
            public int ErrCode { get; private set; }

            // Builds DE, the check digits (ISO 7064 mod 97-10), the bank code and the account
            // number padded to ten digits.
            public bool CalcIBAN(string account)
            {
                IBAN = "";
                account = (account ?? "").Trim();
                if (!IsValid) { ErrCode = 1; return false; }
                if (account == "" || account.Length > 10 || !account.All(char.IsDigit) || BigInteger.Parse(account).IsZero) { ErrCode = 2; return false; }
                string bban = Blz + account.PadLeft(10, '0');
                int check = 98 - (int)(BigInteger.Parse(bban + "131400") % 97);
                string iban = "DE" + check.ToString("00") + bban;
                if (!new IbanValidator().Validate(iban).IsValid) { ErrCode = 2; return false; }
                IBAN = iban;
                ErrCode = 0;
                return true;
            }
        }
    }
}
