// Stand-in for Chilkat: Crypt2, here the check of a signed file (.p7m, CMS signed data), handed to BouncyCastle.
using System;
using System.IO;
using System.Linq;
using System.Text;
using Org.BouncyCastle.Cms;
using Org.BouncyCastle.X509;

namespace Chilkat
{
	public class Crypt2 : ChilkatObject
	{
		// Verifies every signature of the .p7m (DER, or the same in base64) and writes the signed content to outPath.
		public bool VerifyP7M (string p7mPath, string outPath)
		{
			try {
				byte[] data = File.ReadAllBytes (p7mPath);
				if (data.Length > 0 && data [0] != 0x30) {
					string text = Encoding.ASCII.GetString (data);
					data = Convert.FromBase64String (string.Concat (text.Split ('\n').Where (line => !line.StartsWith ("-----"))));
				}
				CmsSignedData signedData = new CmsSignedData (data);
				var signers = signedData.GetSignerInfos ().GetSigners ();
				if (signers.Count == 0 || signedData.SignedContent == null)
					return Fail ("VerifyP7M: the file holds no signature or no content");
				foreach (SignerInformation signer in signers) {
					X509Certificate certificate = signedData.GetCertificates ().EnumerateMatches (signer.SignerID).FirstOrDefault ();
					if (certificate == null || !signer.Verify (certificate))
						return Fail ("VerifyP7M: signature not verified");
				}
				using (FileStream target = File.Create (outPath))
					signedData.SignedContent.Write (target);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}
	}
}
