/*
 * Asks a licence service over XML-RPC whether an email and computer id are licensed, and whether
 * the service can be reached at all. Both questions go through Call, which writes the methodCall
 * XML by hand, POSTs it and turns the reply into plain .NET values with ParseValue; a fault reply
 * becomes the private XmlRpcFault. IsUserAuthorizedRequest and IsAuthServerUp catch every
 * exception and map it to an EAuthResult, so neither throws to its caller.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace valmemex.cslib.Auth
{
    //====================================================
    // CLASS: client of the licence service over XML-RPC.
    // The address is the appSetting "LicenceServerUrl".
    //====================================================
    public class Auth_InfusionSoft2 : IAuthAPI
    {
        /// <summary>
        /// Null when the setting is absent; WebRequest.Create then throws, which gives
        /// eUnknownError or no connection.
        /// </summary>
        private readonly string _url = ConfigurationManager.AppSettings["LicenceServerUrl"];

        public Auth_InfusionSoft2()
        {
        }

        //----------------------------------------------------
        public AuthResponse IsUserAuthorizedRequest(AuthRequest MyAuthRequest)
        {
            AuthResponse response = new AuthResponse();
            try
            {
                // The reply must be a struct. Any other type, or a missing member, throws
                // InvalidCastException or KeyNotFoundException and is reported as eUnknownError.
                var answer = (Dictionary<string, object>)Call("licence.isUserAuthorized", MyAuthRequest.Email, MyAuthRequest.UniqComputerId);
                string status = (string)answer["status"];
                if (status == "authorized" || status == "expired")
                {
                    response.AuthResult = status == "authorized" ? EAuthResult.eAuthValid : EAuthResult.eAuthExpired;
                    // Both statuses need goodUntil as dateTime.iso8601, nextAuthIntervalInSec as
                    // int, tabsEnabled as boolean and licenceType naming an ELicenceType member.
                    // Enum.Parse is case-sensitive here, so "full" fails.
                    response.GoodUntilDateTime = (DateTime)answer["goodUntil"];
                    response.LicenceType = (ELicenceType)Enum.Parse(typeof(ELicenceType), (string)answer["licenceType"]);
                    response.NextAuthIntervalInSec = (int)answer["nextAuthIntervalInSec"];
                    response.TabsEnabled = (bool)answer["tabsEnabled"];
                }
                else if (status == "notfound")
                {
                    response.AuthResult = EAuthResult.eUserNotFound;
                }
                else
                {
                    response.AuthResult = EAuthResult.eUnknownError;
                    response.ResponseErrorMessage = "Unexpected status: " + status;
                }
            }
            catch (XmlRpcFault ex)
            {
                // The service did answer, so its fault code and text are kept, but the result is
                // still an unknown error.
                response.AuthResult = EAuthResult.eUnknownError;
                response.ResponseErrorCode = ex.Code;
                response.ResponseErrorMessage = ex.Message;
            }
            catch (WebException ex)
            {
                // No connection, a timeout and an HTTP error status all arrive as WebException.
                response.AuthResult = EAuthResult.eNeverAuthorizedNoServer;
                response.ResponseErrorMessage = ex.Message;
            }
            catch (Exception ex)
            {
                response.AuthResult = EAuthResult.eUnknownError;
                response.ResponseErrorMessage = ex.Message;
            }
            return response;
        }

        //----------------------------------------------------
        /// <summary>
        /// Up when the service answers at all, even with a fault.
        /// </summary>
        public EAuthResult IsAuthServerUp()
        {
            try
            {
                Call("licence.ping");
                return EAuthResult.AuthServerUp;
            }
            catch (XmlRpcFault)
            {
                return EAuthResult.AuthServerUp;
            }
            catch (Exception)
            {
                // A missing address or a reply that is not XML-RPC also lands here.
                return EAuthResult.NoServiceConnectionPleaseTryAgainLater;
            }
        }

        public string GetConnectionInfoDebugString()
        {
            return "URL: " + (_url ?? "(appSetting LicenceServerUrl is not set)");
        }

        //----------------------------------------------------
        // XML-RPC: string parameters in, one value out; a fault throws XmlRpcFault.
        private object Call(string method, params string[] args)
        {
            // The body is built in memory first, so ContentLength is known before the request
            // stream opens.
            var body = new MemoryStream();
            using (var w = XmlWriter.Create(body, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
            {
                w.WriteStartElement("methodCall");
                w.WriteElementString("methodName", method);
                w.WriteStartElement("params");
                foreach (string a in args)
                {
                    w.WriteStartElement("param");
                    w.WriteStartElement("value");
                    w.WriteElementString("string", a ?? "");
                    w.WriteEndElement();
                    w.WriteEndElement();
                }
                w.WriteEndElement();
                w.WriteEndElement();
            }

            var request = (HttpWebRequest)WebRequest.Create(_url);
            request.Method = "POST";
            request.ContentType = "text/xml";
            request.Timeout = 15000;
            // This runs after the using block has disposed the writer, which flushes its buffered
            // output into body.
            byte[] bytes = body.ToArray();
            request.ContentLength = bytes.Length;
            using (Stream s = request.GetRequestStream())
                s.Write(bytes, 0, bytes.Length);

            var doc = new XmlDocument();
            using (WebResponse r = request.GetResponse())
            using (Stream s = r.GetResponseStream())
                doc.Load(s);

            // The fault is checked before params. It must be a struct with an int faultCode and a
            // string faultString.
            XmlElement fault = (XmlElement)doc.SelectSingleNode("/methodResponse/fault/value");
            if (fault != null)
            {
                var f = (Dictionary<string, object>)ParseValue(fault);
                throw new XmlRpcFault((int)f["faultCode"], (string)f["faultString"]);
            }
            XmlElement value = (XmlElement)doc.SelectSingleNode("/methodResponse/params/param/value");
            if (value == null)
                throw new InvalidDataException("Not an XML-RPC response");
            return ParseValue(value);
        }

        private static object ParseValue(XmlElement value)
        {
            // A value without a type element is a string under XML-RPC, so its text is returned as
            // it stands.
            XmlElement typed = value.FirstChild as XmlElement;
            if (typed == null)
                return value.InnerText;
            switch (typed.Name)
            {
                case "int":
                case "i4":
                    return int.Parse(typed.InnerText, CultureInfo.InvariantCulture);
                case "boolean":
                    // Only "1" is true; "0" and anything else, "true" included, give false.
                    return typed.InnerText.Trim() == "1";
                case "double":
                    return double.Parse(typed.InnerText, CultureInfo.InvariantCulture);
                case "dateTime.iso8601":
                    // Only the compact form is accepted: year, month and day run together, then T,
                    // then hours:minutes:seconds. Dashes or a zone suffix throw FormatException.
                    return DateTime.ParseExact(typed.InnerText.Trim(), "yyyyMMdd'T'HH:mm:ss", CultureInfo.InvariantCulture);
                case "struct":
                    var members = new Dictionary<string, object>();
                    // A repeated member name keeps the last value; nested values are parsed
                    // recursively.
                    foreach (XmlElement m in typed.SelectNodes("member"))
                        members[m["name"].InnerText] = ParseValue(m["value"]);
                    return members;
                // string, base64, array and unknown types come back as raw text, so an array's
                // items run together.
                default:
                    return typed.InnerText;
            }
        }

        private class XmlRpcFault : Exception
        {
            public readonly int Code;

            public XmlRpcFault(int code, string message) : base(message)
            {
                Code = code;
            }
        }
    }
    //====================================================
}
