<%-- Service stand-in for the marketplace's web service EL2: the address the program calls; the class is compiled into bin\ (see Program.vb). --%>
<%@ WebService Class="EL2Service" %>
