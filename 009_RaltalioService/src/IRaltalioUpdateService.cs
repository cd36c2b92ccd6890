/*
 * WCF contract with one operation taking two paths, returning bool.
 */
using System.ServiceModel;

namespace RaltalioService {
    [ServiceContract]
    public interface IRaltalioUpdateService {
        [OperationContract]
        bool UpdateExec( string updater_path, string target_path );
    }
}
