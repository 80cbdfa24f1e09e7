' Stand-in for MessagingToolkit QR code encoder (namespace MessagingToolkit.QRCode.Codec), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
