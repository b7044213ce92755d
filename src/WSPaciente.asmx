<%@ WebService Language="VB" Class="WSPaciente" %>
