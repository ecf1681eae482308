// Stand-in for the vendor's registration component MSReg4Lib (clMSReg4Lib, MSCrypter) and for GarraLia, the crypter
// AltaLin uses for passwords in connection strings stored in project files.
// The registration always refuses: nothing is registered (RegistrierungsModus 0), loading or entering a registration
// changes nothing, and MSCrypter decodes nothing. GarraLia is a reversible pair of this stand-in's own design
// (the text's UTF-8 bytes XOR the key's bytes, then Base64), so Decode(Encode(x)) = x.
using System;
using System.Text;

namespace MSReg4Lib
{
    public class clMSReg4Lib
    {
        public string[] ProduktNamen { get; set; }
        public string[] ProduktLizenzen { get; set; }
        public string Name { get; set; }
        public string HinweisTestVersion { get; set; }
        public int RegistrierungsModus => 0;
        public string Produkt => "";
        public string LizenzKuerzel => "";
        public string LizenzZiffern => "";
        public string Systemnummer => "";
        public string RegCodeEingabe => "";
        public bool EndDatum => false;
        public DateTime EndDatumMod => DateTime.MinValue;
        public int Testdauer => 0;
        public int Testversuche => 0;
        public void RegistrierungLaden() { }
        public void RegistrierungEingeben() { }
    }

    public class MSCrypter
    {
        public MSCrypter(string Key) { }
        public string Decode(string Text) => string.Empty;
    }
}

public class GarraLia
{
    private readonly byte[] key;

    public GarraLia(string Key) { key = Encoding.UTF8.GetBytes(Key); }

    public string Encode(string Text) => Convert.ToBase64String(Xor(Encoding.UTF8.GetBytes(Text)));

    public string Decode(string Text) => Encoding.UTF8.GetString(Xor(Convert.FromBase64String(Text)));

    private byte[] Xor(byte[] bytes)
    {
        for (int i = 0; i < bytes.Length; i++) bytes[i] ^= key[i % key.Length];
        return bytes;
    }
}
