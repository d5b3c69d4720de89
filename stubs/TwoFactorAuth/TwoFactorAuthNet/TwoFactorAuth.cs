// Stand-in for TwoFactorAuth.Net's TwoFactorAuthNet.TwoFactorAuth: shared secrets (Base32) and time-based one-time
// codes (RFC 6238: 6 digits, 30-second periods, HMAC-SHA1), handed on to Otp.NET.
using System;
using OtpNet;

namespace TwoFactorAuthNet
{
    public class TwoFactorAuth
    {
        public TwoFactorAuth(string issuer)
        {
            Issuer = issuer;
        }

        public string Issuer { get; private set; }

        /// <summary>A random secret of the given number of bits, Base32-encoded (8 characters per 40 bits).</summary>
        public string CreateSecret(int bits = 80)
        {
            if (bits <= 0 || bits % 8 != 0)
                throw new ArgumentOutOfRangeException("bits", "The secret's size is a whole number of bytes.");
            return Base32Encoding.ToString(KeyGeneration.GenerateRandomKey(bits / 8)).TrimEnd('=');
        }

        /// <summary>The code for the secret now.</summary>
        public string GetCode(string secret)
        {
            return new Totp(Key(secret)).ComputeTotp(DateTime.UtcNow);
        }

        /// <summary>Whether the code is the secret's code now or within discrepancy periods before or after.</summary>
        public bool VerifyCode(string secret, string code, int discrepancy = 1)
        {
            if (string.IsNullOrEmpty(code))
                return false;
            long step;
            return new Totp(Key(secret)).VerifyTotp(DateTime.UtcNow, code.Trim(), out step, new VerificationWindow(discrepancy, discrepancy));
        }

        private static byte[] Key(string secret)
        {
            return Base32Encoding.ToBytes(secret.Replace(" ", "").TrimEnd('=').ToUpperInvariant());
        }
    }
}
