<%@ Page Language="vb" AutoEventWireup="false" Inherits="mybaconrecipe.DeleteRating" %>
