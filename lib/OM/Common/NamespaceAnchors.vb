' Namespaces that files of the programs import but from which they use nothing. Each holds one
' empty Friend module so that the namespace exists in OM.dll and the Imports resolve.
' (OM and BELREDOR themselves exist through the namespaces declared in the other files.)

Namespace OM.OMLS : Friend Module Anchor1 : End Module : End Namespace
Namespace OM.OMLS.BL : Friend Module Anchor2 : End Module : End Namespace
Namespace OM.OMLS.DL : Friend Module Anchor3 : End Module : End Namespace
Namespace OM.OMLS.DTO : Friend Module Anchor4 : End Module : End Namespace
Namespace OM.OMLS.Packets : Friend Module Anchor5 : End Module : End Namespace
Namespace OM.APIManager : Friend Module Anchor6 : End Module : End Namespace
Namespace OM.ComboObject : Friend Module Anchor7 : End Module : End Namespace
Namespace OM.DirectSupportDB : Friend Module Anchor8 : End Module : End Namespace
Namespace OM.OMCommon.Constants : Friend Module Anchor9 : End Module : End Namespace
Namespace OM.OMCommon.Constants.File : Friend Module Anchor10 : End Module : End Namespace
Namespace OM.OMCommon.Cryption : Friend Module Anchor11 : End Module : End Namespace
Namespace OM.OMCommon.DataType.User.Client : Friend Module Anchor12 : End Module : End Namespace
Namespace OM.OMCommon.Enums : Friend Module Anchor13 : End Module : End Namespace
Namespace OM.OMCommon.GEnum : Friend Module Anchor14 : End Module : End Namespace
Namespace OM.OMCommon.User.Client : Friend Module Anchor15 : End Module : End Namespace
Namespace OM.OMPacket.TOM : Friend Module Anchor16 : End Module : End Namespace
Namespace OM.Structure : Friend Module Anchor17 : End Module : End Namespace
Namespace OM.Device : Friend Module Anchor18 : End Module : End Namespace
Namespace OM.Packet.PacketStruct : Friend Module Anchor19 : End Module : End Namespace
Namespace OM.Algorithms : Friend Module Anchor20 : End Module : End Namespace
Namespace OM.DAL : Friend Module Anchor21 : End Module : End Namespace
Namespace OM.PacketStructure : Friend Module Anchor22 : End Module : End Namespace
Namespace OM.QueryString.QXmlQueryString : Friend Module Anchor23 : End Module : End Namespace
Namespace OM.Threading : Friend Module Anchor24 : End Module : End Namespace
Namespace OM.PublicFunctions : Friend Module Anchor25 : End Module : End Namespace
Namespace OM.PC : Friend Module Anchor26 : End Module : End Namespace
Namespace OM.Model : Friend Module Anchor27 : End Module : End Namespace
Namespace OM.IEWebBrowser : Friend Module Anchor28 : End Module : End Namespace
Namespace OM.EMConfigOptClient : Friend Module Anchor29 : End Module : End Namespace
Namespace BELREDOR.OMCommon : Friend Module Anchor30 : End Module : End Namespace
Namespace BELREDOR.OMLS.OMProxy : Friend Module Anchor31 : End Module : End Namespace
Namespace BELREDOR.OMLSDB : Friend Module Anchor32 : End Module : End Namespace
