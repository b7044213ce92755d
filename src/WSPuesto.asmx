<%@ WebService Language="VB" Class="WSPuesto" %>
