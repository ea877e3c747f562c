Marker file: Message.aspx is the compiled class ASP.message_aspx in bin/Business.dll (see bin/*.compiled).
