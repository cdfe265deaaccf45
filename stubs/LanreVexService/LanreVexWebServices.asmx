<%@ WebService Language="VB" Class="LanreVexService.LanreVexWebServices, LanreVexService" %>
