<html><head><meta charset="utf-8"><title>新規会社登録</title></head><body>新規会社登録<br>会社名と連絡先を入力してください</body></html>
