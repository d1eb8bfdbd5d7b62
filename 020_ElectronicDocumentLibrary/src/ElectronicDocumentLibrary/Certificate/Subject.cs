/*
 * Captures the subject of a loaded certificate as strings: NewEntity copies the named parts from
 * SubjectName and builds Id by joining every SubjectRDN value.
 */
using SBX509;

namespace ElectronicDocumentLibrary.Certificate
{
    public class Subject
    {
        private Subject()
        {
            Id = string.Empty;
        }

        public static Subject NewEntity(TElX509Certificate certificate)
        {
            var utf8Encoding = new System.Text.UTF8Encoding();
            var id = string.Empty;

            // Each RDN value is decoded as UTF-8 and followed by " / ", so Id ends with the
            // separator; for example, values "A" and "B" give "A / B / ". With no RDNs, Id stays
            // empty.
            for (var i = 0; i < certificate.SubjectRDN.Count; i++)
                id += utf8Encoding.GetString(certificate.SubjectRDN[i]) + " / ";

            var newEntity = new Subject
            {
                Country = certificate.SubjectName.Country,
                StateOrProvince = certificate.SubjectName.StateOrProvince,
                Locality = certificate.SubjectName.Locality,
                Organization = certificate.SubjectName.Organization,
                OrganizationUnit = certificate.SubjectName.OrganizationUnit,
                CommonName = certificate.SubjectName.CommonName,
                EMailAddress = certificate.SubjectName.EMailAddress,
                Id = id
            };
            return newEntity;
        }

        public string Id { get; private set; }

        public string Country { get; private set; }

        public string StateOrProvince { get; private set; }

        public string Locality { get; private set; }

        public string Organization { get; private set; }

        public string OrganizationUnit { get; private set; }

        public string CommonName { get; private set; }

        public string EMailAddress { get; private set; }
    }
}
