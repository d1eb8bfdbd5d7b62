/*
 * Keeps an ordered list of certificates in which each one added after the first must have the
 * previous entry's issuer name as its subject, so the list runs from a certificate up toward its
 * issuers. Add enforces that name link and stores a Clone-filled object tied to this chain, and
 * Complete reports whether the last entry is self-signed. Validate walks the list in order,
 * checking dates and each signature against the next entry. It reports the outcome both as a
 * validity value and as bit flags in Reason.
 */
using System;
using System.Net.Mime;
using System.Runtime.InteropServices;
using System.Collections;
using System.ComponentModel;
using System.Security.Cryptography.X509Certificates;
using SBSharedResource;
using SBUtils;
using SBX509;
using SBMessages;

namespace SBX509
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	[ToolboxItem(true)]
	public class TElX509CertificateChain : Component
	{
		protected bool FDisposed;

		protected System.Collections.ArrayList FCertificates;

		protected TElX509Certificate GetCertificate(int Index)
		{
			return (TElX509Certificate)(FCertificates[Index]);
		}

		protected int GetCount()
		{
			return FCertificates.Count;
		}

		internal protected void DoAdd(TElX509Certificate Certificate)
		{
			// The chain stores a new object filled by Clone, not the caller's instance, and marks
			// that object as belonging to this chain.
			TElX509Certificate Cert = new TElX509Certificate(null);
			Certificate.Clone(Cert, true);
			Cert.FChain = this;
			FCertificates.Add(Cert);
		}

		internal protected bool GetComplete()
		{
			return (Count > 0 && this[Count - 1].SelfSigned);
		}


		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						// Only the list itself is freed here. Once Disposing has run, FDisposed
						// stops a second call from repeating this.
						object certificatesObj = FCertificates;
						SBUtils.__Global.FreeAndNil(ref certificatesObj);
						FCertificates = certificatesObj as System.Collections.ArrayList;
						FDisposed = true;
					}
				}
				finally 
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElX509CertificateChain(Component Owner) : base()
		{
			FCertificates = new System.Collections.ArrayList();
		}

		public TElX509CertificateChain() : this(null)
		{
		}

		public bool Add(TElX509Certificate Certificate) 
		{
			
			bool result;

			result = false;
			// Null is rejected with false, and the first certificate is accepted with no name
			// check.
			if (Certificate == null)
				return result;

			
			if (FCertificates.Count > 0)
			{
				TElX509Certificate LCertificate = (TElX509Certificate)(FCertificates[FCertificates.Count - 1]);
				// Only names are compared with CompareRDN; no signature is checked when adding.
				result = SBMessages.__Global.CompareRDN(LCertificate.IssuerRDN, Certificate.SubjectRDN);
				
				if (!result)
					return result;
			}
			
			DoAdd(Certificate);
			return true;
		}

		public TSBCertificateValidity Validate(ref int Reason, DateTime ValidityMoment) 
		{
			TSBCertificateValidity result = TSBCertificateValidity.cvOk;
			// Reason starts with the 32 bit set. It is cleared only when a CA check runs or a
			// self-signed last certificate is reached, so an empty chain returns cvOk with Reason
			// 32.
			Reason = 32;

			int i;
			TElX509Certificate Cert;
			TElX509Certificate IC;
			double Time;
			int stop;

			
			stop = FCertificates.Count - 1;
			i = 0;
			if (i <= stop)
			{
				stop++;
				do
				{
					Cert = (TElX509Certificate)(FCertificates[i]);
					Time = ValidityMoment.ToOADate();
					
					// A ValidityMoment whose OLE date is zero is replaced by the current UTC time.
					if (Time == 0)
						Time = DateTime.Now.ToUniversalTime().ToOADate();
					
					// A certificate that is not yet valid sets bit 4, and an expired one sets bit
					// 8. Either case returns at once.
					if (Cert.ValidFrom.ToOADate() > Time)
					{
						Reason = Reason | 4;
						result = TSBCertificateValidity.cvInvalid;
					}
					
					if (Cert.ValidTo.ToOADate() < Time)
					{
						Reason = Reason | 8;
						result = TSBCertificateValidity.cvInvalid;
					}
					
					if (result == TSBCertificateValidity.cvInvalid)
						return result;
					
					if (i < FCertificates.Count - 1)
					{
						IC = (TElX509Certificate)(FCertificates[i + 1]);
						if (Cert.ValidateWithCA(IC))
						{
							
							// The masks 65519 and 65503 clear bits 16 and 32 within the low 16
							// bits. This records a good signature from the next certificate.
							Reason = Reason & 65519;
							Reason = Reason & 65503;
							result = TSBCertificateValidity.cvOk;
						}
						else
						{
							Reason = Reason | 16;
							
							Reason = Reason & 65503;
							result = TSBCertificateValidity.cvInvalid;
							return result;
						}
					}
					else if (Cert.SelfSigned)
					{
						// This branch is reached only for the last certificate. A self-signed last
						// entry yields cvSelfSigned unless its own signature check fails. For
						// example, an in-date leaf signed by an in-date self-signed root gives
						// Reason 0 and cvSelfSigned, while a single non-self-signed certificate
						// gives cvOk with Reason 32.
						if (result != TSBCertificateValidity.cvInvalid)
							result = TSBCertificateValidity.cvSelfSigned;
						
						Reason = Reason & 65503;
						
						if (!Cert.Validate())
						{
							
							result = TSBCertificateValidity.cvInvalid;
							Reason = Reason | 16;
						}
					}
					i++;
				} while (i != stop);
			}

			return result;
		}

		/// <summary>
		/// IndexerName exposes this indexer as Certificates to other .NET languages.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Certificates")]
		public TElX509Certificate this[int Index]
		{
			get
			{
				return GetCertificate(Index);
			}
		}

		


		public bool Complete
		{
			get
			{
				return GetComplete();
			}
		}

		public int Count
		{
			get
			{
				return GetCount();
			}
		}
	}
}
