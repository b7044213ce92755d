<%@ WebService Language="VB" Class="WSConsultamedica" %>
