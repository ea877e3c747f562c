Marker file: Control/WordContent.ascx is the compiled class ASP.control_wordcontent_ascx in bin/Business.dll (see bin/*.compiled).
