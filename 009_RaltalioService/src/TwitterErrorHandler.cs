using System;
using TLiB;

namespace RaltalioService
{
    internal class TwitterErrorHandler
    {
        /// <summary>
        /// Maps a network exception to a plain Exception whose message is one of a few fixed
        /// sign-in phrases when the failure is a 401 with an error hash, otherwise the original
        /// message joined with the request and error text of its hash, if any. The inner exception
        /// of the input is carried over.
        /// </summary>
        public static Exception Handle(TwitterException tex)
        {
            Exception ex = new Exception(tex.Message);

            // The match is case-insensitive on the message text, so any 401 message containing
            // this phrase takes the sign-in branch.
            if (tex.Message.ToLower().Contains("(401) unauthorized"))
            {
                if (tex.Hash != null)
                {
                    // A timestamp-out-of-bounds error is reported with the same message as a
                    // failed signature check, so callers see one phrase for both.
                    if (!string.IsNullOrEmpty(tex.Hash.error) && (tex.Hash.error.ToLower().Contains(
                          "failed to validate oauth signature and token") || tex.Hash.error.ToLower().Contains("timestamp out of bounds")))
                    {
                        ex = new Exception(
                          "failed to validate oauth signature and token", tex.InnerException);
                    }
                    else if ((tex.Hash.error ?? "").ToLower().Contains(
                               "invalid oauth_verifier parameter"))
                    {
                        ex = new Exception(
                          "invalid oauth_verifier parameter", tex.InnerException);
                    }
                    else if ((tex.Hash.error ?? "").ToLower().Contains(
                               "invalid / expired token"))
                    {
                        ex = new Exception(
                          "invalid / expired token", tex.InnerException);
                    }
                    else if ((tex.Hash.error ?? "").ToLower().Contains(
                                "could not authenticate with oauth"))
                    {
                        ex = new Exception("could not authenticate with oauth", tex.InnerException);
                    }
                    else
                    {
                        // A 401 with an unrecognised error keeps the full detail: message, request
                        // and error on separate lines.
                        ex = new Exception(tex.Message + Environment.NewLine +
                            tex.Hash.request + Environment.NewLine + tex.Hash.error, tex.InnerException);
                    }
                }
            }
            else
            {
                // A failure with no parsed error, such as a timeout, keeps its message alone.
                ex = new Exception(tex.Message + (tex.Hash == null ? "" : Environment.NewLine +
                    tex.Hash.request + Environment.NewLine + tex.Hash.error), tex.InnerException);
            }
            return ex;

        }
    }
}
