// The generated half of the PorthosWSF2 web reference that the tree lacks: the data types, delegates
// and event-argument classes that PorthosWSF2.cs names. The WSDL is not in the tree, so each type
// carries the members that RPSCellular.cs uses; the others are empty, so that the client can reflect
// all its web methods when it is built.
namespace RPSCellular.PorthosWSF2 {
    using System.Xml.Serialization;
    
    [XmlRoot(Namespace="https://www.wyless.net/", IsNullable=false)]
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class Credential : System.Web.Services.Protocols.SoapHeader {
        public string Login { get; set; }
        public string Password { get; set; }
        public long PartnerId { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public enum NetworkType {
        CDMA,
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public enum SearchTableName {
        MobileConnections,
        PricePlan,
        NetworkSegments,
    }
    
    [XmlInclude(typeof(MobileConnection))]
    [XmlInclude(typeof(PricePlan))]
    [XmlInclude(typeof(NetworkSegment))]
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class PorthosBase {
    }

    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class SendSMSType {
        public string TextMessage { get; set; }
        public string MSISDN { get; set; }
        public string TransactionId { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ResponseType {
        public string Result { get; set; }
        public string Status { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ActivateInputType {
        public string SIMNo { get; set; }
        public string PricePlanId { get; set; }
        public string SegmentIP { get; set; }
        public string TransactionId { get; set; }
        public string AccountNumber { get; set; }
        public string UserName { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkActivateCDMAInputType {
        public string IMEI { get; set; }
        public string PricePlanId { get; set; }
        public string NetworkID { get; set; }
        public string SegmentIP { get; set; }
        public string AccountNumber { get; set; }
        public string UserName { get; set; }
        public NetworkType Network { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkResponseType {
        public string BatchId { get; set; }
        public string Result { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class PlanInputType {
        public string SIMNo { get; set; }
        public string PricePlanId { get; set; }
        public string TransactionId { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class PlanResponseType {
        public string Result { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkChangePlanDeviceInputType {
        public string PricePlanId { get; set; }
        public string Connection { get; set; }
        public NetworkType Network { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkSuspendDeviceInputType {
        public string Connection { get; set; }
        public NetworkType Network { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class SuspendInputType {
        public string SIMNo { get; set; }
        public string TransactionId { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkDeviceInputType {
        public string Connection { get; set; }
        public string NetworkID { get; set; }
        public NetworkType Network { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class InputType {
        public string SIMNo { get; set; }
        public string TransactionId { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class DeviceInputType {
        public string Connection { get; set; }
        public string TransactionId { get; set; }
        public NetworkType Network { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class DeviceResponseType {
        public string Result { get; set; }
        public string Status { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class SearchResult {
        public PorthosBase[] records { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class MobileConnection : PorthosBase {
        public string IP { get; set; }
        public string Phone { get; set; }
        public int PlanID { get; set; }
        public bool ActivationStatus { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class PricePlan : PorthosBase {
        public string Id { get; set; }
        public string Name { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class NetworkSegment : PorthosBase {
        public string APN { get; set; }
        public string Name { get; set; }
        public string OperatorName { get; set; }
        public string IP { get; set; }
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ChangeSIMInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ChangeSIMResponseType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class QueryHLRResponseType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class TopupInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ReActivateInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkActivateInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkSuspendInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkPlanInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkChangeSIMInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class BulkReActivateInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ConnectionStatus {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class AssignIPInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class IPInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class AssignProfileInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class ProfileResponseType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class PingInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class TagInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class TagResponseType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class LocationInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class LocationResponseType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class RegisterInputType {
    }
    
    [XmlType(Namespace="https://www.wyless.net/")]
    public partial class RegisterResponseType {
    }
    
    public partial class CompletedEventArgs<T> : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public T Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((T)(this.results[0]));
            }
        }
    }
    
    public delegate void echoIntCompletedEventHandler(object sender, echoIntCompletedEventArgs e);
    public partial class echoIntCompletedEventArgs : CompletedEventArgs<string> {
        internal echoIntCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleCDMAInquiryCompletedEventHandler(object sender, SingleCDMAInquiryCompletedEventArgs e);
    public partial class SingleCDMAInquiryCompletedEventArgs : CompletedEventArgs<DeviceResponseType> {
        internal SingleCDMAInquiryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleSIMInquiryCompletedEventHandler(object sender, SingleSIMInquiryCompletedEventArgs e);
    public partial class SingleSIMInquiryCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleSIMInquiryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleSuspendSIMCompletedEventHandler(object sender, SingleSuspendSIMCompletedEventArgs e);
    public partial class SingleSuspendSIMCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleSuspendSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleRestoreSIMCompletedEventHandler(object sender, SingleRestoreSIMCompletedEventArgs e);
    public partial class SingleRestoreSIMCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleRestoreSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleActivateSIMCompletedEventHandler(object sender, SingleActivateSIMCompletedEventArgs e);
    public partial class SingleActivateSIMCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleChangePlanCompletedEventHandler(object sender, SingleChangePlanCompletedEventArgs e);
    public partial class SingleChangePlanCompletedEventArgs : CompletedEventArgs<PlanResponseType> {
        internal SingleChangePlanCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleChangeSIMCompletedEventHandler(object sender, SingleChangeSIMCompletedEventArgs e);
    public partial class SingleChangeSIMCompletedEventArgs : CompletedEventArgs<ChangeSIMResponseType> {
        internal SingleChangeSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleQueryHLRCompletedEventHandler(object sender, SingleQueryHLRCompletedEventArgs e);
    public partial class SingleQueryHLRCompletedEventArgs : CompletedEventArgs<QueryHLRResponseType> {
        internal SingleQueryHLRCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleCancelDeviceLocationCompletedEventHandler(object sender, SingleCancelDeviceLocationCompletedEventArgs e);
    public partial class SingleCancelDeviceLocationCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleCancelDeviceLocationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleSendOTAMSISDNCompletedEventHandler(object sender, SingleSendOTAMSISDNCompletedEventArgs e);
    public partial class SingleSendOTAMSISDNCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleSendOTAMSISDNCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleTopupMsisdnCompletedEventHandler(object sender, SingleTopupMsisdnCompletedEventArgs e);
    public partial class SingleTopupMsisdnCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleTopupMsisdnCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleSendSMSCompletedEventHandler(object sender, SingleSendSMSCompletedEventArgs e);
    public partial class SingleSendSMSCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleSendSMSCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleDeActivateSIMCompletedEventHandler(object sender, SingleDeActivateSIMCompletedEventArgs e);
    public partial class SingleDeActivateSIMCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleDeActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SingleReActivateSIMCompletedEventHandler(object sender, SingleReActivateSIMCompletedEventArgs e);
    public partial class SingleReActivateSIMCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal SingleReActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkActivateSIMCompletedEventHandler(object sender, BulkActivateSIMCompletedEventArgs e);
    public partial class BulkActivateSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkActivateCDMACompletedEventHandler(object sender, BulkActivateCDMACompletedEventArgs e);
    public partial class BulkActivateCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkActivateCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkSuspendCDMACompletedEventHandler(object sender, BulkSuspendCDMACompletedEventArgs e);
    public partial class BulkSuspendCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkSuspendCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkChangePlanCDMACompletedEventHandler(object sender, BulkChangePlanCDMACompletedEventArgs e);
    public partial class BulkChangePlanCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkChangePlanCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkRestoreCDMACompletedEventHandler(object sender, BulkRestoreCDMACompletedEventArgs e);
    public partial class BulkRestoreCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkRestoreCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkDeactivateCDMACompletedEventHandler(object sender, BulkDeactivateCDMACompletedEventArgs e);
    public partial class BulkDeactivateCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkDeactivateCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkReactivateCDMACompletedEventHandler(object sender, BulkReactivateCDMACompletedEventArgs e);
    public partial class BulkReactivateCDMACompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkReactivateCDMACompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkSuspendSIMCompletedEventHandler(object sender, BulkSuspendSIMCompletedEventArgs e);
    public partial class BulkSuspendSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkSuspendSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkRestoreSIMCompletedEventHandler(object sender, BulkRestoreSIMCompletedEventArgs e);
    public partial class BulkRestoreSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkRestoreSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkChangePlanCompletedEventHandler(object sender, BulkChangePlanCompletedEventArgs e);
    public partial class BulkChangePlanCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkChangePlanCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkChangeSIMCompletedEventHandler(object sender, BulkChangeSIMCompletedEventArgs e);
    public partial class BulkChangeSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkChangeSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkSendOTAMSISDNCompletedEventHandler(object sender, BulkSendOTAMSISDNCompletedEventArgs e);
    public partial class BulkSendOTAMSISDNCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkSendOTAMSISDNCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkDeActivateSIMCompletedEventHandler(object sender, BulkDeActivateSIMCompletedEventArgs e);
    public partial class BulkDeActivateSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkDeActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void BulkReActivateSIMCompletedEventHandler(object sender, BulkReActivateSIMCompletedEventArgs e);
    public partial class BulkReActivateSIMCompletedEventArgs : CompletedEventArgs<BulkResponseType> {
        internal BulkReActivateSIMCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void GetInvoiceSummaryCompletedEventHandler(object sender, GetInvoiceSummaryCompletedEventArgs e);
    public partial class GetInvoiceSummaryCompletedEventArgs : CompletedEventArgs<string> {
        internal GetInvoiceSummaryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void GetInvoiceDetailCompletedEventHandler(object sender, GetInvoiceDetailCompletedEventArgs e);
    public partial class GetInvoiceDetailCompletedEventArgs : CompletedEventArgs<string> {
        internal GetInvoiceDetailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void SearchCompletedEventHandler(object sender, SearchCompletedEventArgs e);
    public partial class SearchCompletedEventArgs : CompletedEventArgs<SearchResult> {
        internal SearchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void GetNetworkConnectionOnlineStatusCompletedEventHandler(object sender, GetNetworkConnectionOnlineStatusCompletedEventArgs e);
    public partial class GetNetworkConnectionOnlineStatusCompletedEventArgs : CompletedEventArgs<ConnectionStatus> {
        internal GetNetworkConnectionOnlineStatusCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void AssignIPCompletedEventHandler(object sender, AssignIPCompletedEventArgs e);
    public partial class AssignIPCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal AssignIPCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void ReleaseIPCompletedEventHandler(object sender, ReleaseIPCompletedEventArgs e);
    public partial class ReleaseIPCompletedEventArgs : CompletedEventArgs<ResponseType> {
        internal ReleaseIPCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void AssignProfileCompletedEventHandler(object sender, AssignProfileCompletedEventArgs e);
    public partial class AssignProfileCompletedEventArgs : CompletedEventArgs<ProfileResponseType> {
        internal AssignProfileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void ReleaseProfileCompletedEventHandler(object sender, ReleaseProfileCompletedEventArgs e);
    public partial class ReleaseProfileCompletedEventArgs : CompletedEventArgs<ProfileResponseType> {
        internal ReleaseProfileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void PINGCompletedEventHandler(object sender, PINGCompletedEventArgs e);
    public partial class PINGCompletedEventArgs : CompletedEventArgs<string> {
        internal PINGCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void AttachTagsCompletedEventHandler(object sender, AttachTagsCompletedEventArgs e);
    public partial class AttachTagsCompletedEventArgs : CompletedEventArgs<TagResponseType> {
        internal AttachTagsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void GetDeviceLocationCompletedEventHandler(object sender, GetDeviceLocationCompletedEventArgs e);
    public partial class GetDeviceLocationCompletedEventArgs : CompletedEventArgs<LocationResponseType> {
        internal GetDeviceLocationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void RegisterDeviceCompletedEventHandler(object sender, RegisterDeviceCompletedEventArgs e);
    public partial class RegisterDeviceCompletedEventArgs : CompletedEventArgs<RegisterResponseType> {
        internal RegisterDeviceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void UnRegisterDeviceCompletedEventHandler(object sender, UnRegisterDeviceCompletedEventArgs e);
    public partial class UnRegisterDeviceCompletedEventArgs : CompletedEventArgs<RegisterResponseType> {
        internal UnRegisterDeviceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void AuthenticateCompletedEventHandler(object sender, AuthenticateCompletedEventArgs e);
    public partial class AuthenticateCompletedEventArgs : CompletedEventArgs<string> {
        internal AuthenticateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(results, exception, cancelled, userState) { }
    }
    
    public delegate void LogoutCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);
}
