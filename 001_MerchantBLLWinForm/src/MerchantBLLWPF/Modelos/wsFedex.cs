// Reply types of the FedEx rate and ship services and of RedPack, shaped as their SOAP web-reference
// proxies were (same names and nesting); clsFedex fills them from the services' JSON replies.
namespace MerchantBLLWPF.wsFedexRate
{
    public enum NotificationSeverityType { SUCCESS, NOTE, WARNING, ERROR, FAILURE }

    public class RateReply
    {
        public NotificationSeverityType HighestSeverity { get; set; }
        public RateReplyDetail[] RateReplyDetails { get; set; }
    }

    public class RateReplyDetail
    {
        public string ServiceType { get; set; }
        public RatedShipmentDetail[] RatedShipmentDetails { get; set; }
    }

    public class RatedShipmentDetail { public ShipmentRateDetail ShipmentRateDetail { get; set; } }

    public class ShipmentRateDetail { public Money TotalNetCharge { get; set; } }

    public class Money
    {
        public string Currency { get; set; }
        public decimal Amount { get; set; }
    }
}

namespace MerchantBLLWPF.wsFedexShip
{
    public enum NotificationSeverityType { SUCCESS, NOTE, WARNING, ERROR, FAILURE }

    public class Notification
    {
        public NotificationSeverityType Severity { get; set; }
        public string Message { get; set; }
    }

    public class ProcessShipmentReply
    {
        public NotificationSeverityType HighestSeverity { get; set; }
        public Notification[] Notifications { get; set; }
        public CompletedShipmentDetail CompletedShipmentDetail { get; set; }
    }

    public class CompletedShipmentDetail
    {
        public TrackingId MasterTrackingId { get; set; }
        public CompletedPackageDetail[] CompletedPackageDetails { get; set; }
    }

    public class TrackingId { public string TrackingNumber { get; set; } }

    public class CompletedPackageDetail { public ShippingDocument Label { get; set; } }

    public class ShippingDocument { public ShippingDocumentPart[] Parts { get; set; } }

    /// <summary>One page of a label document (PDF bytes).</summary>
    public class ShippingDocumentPart { public byte[] Image { get; set; } }
}

namespace MerchantBLLWPF.wsRedPack
{
    /// <summary>A RedPack guide (waybill); the screen keeps the last one it handled.</summary>
    public class Guia { }
}
